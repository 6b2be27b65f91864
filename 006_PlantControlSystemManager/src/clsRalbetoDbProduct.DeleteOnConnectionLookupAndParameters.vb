' Deletes rows from the Product table and filters Product rows already held in memory, using
' SqlParameter objects built by the Param and LikeParam functions further down. Each parameter
' name, minus its leading @, is taken as a column name, so the builders' fixed names tie them to
' Delete's WHERE clause and to the lookup filters. Delete runs on a connection, and optionally a
' transaction, that the caller supplies and must already have opened; nothing here opens, closes,
' commits or rolls back. Every method that catches errors wraps them in an ApplicationException
' carrying the method name and the original as InnerException, except ThreadAbortException, which
' passes through unchanged.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProduct

    ''' <summary>
    ''' Deletes the row keyed by ProductID. A key that matches nothing deletes nothing and raises no
    ''' error, because the affected-row count returned by ExecuteNonQuery is not checked.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intProductID As Integer _
    )
        ' Any failure, including a closed connection or a SQL error, reaches the generic catch
        ' below and is rethrown as an ApplicationException whose InnerException is the original
        ' error.
        Try
            ' define sql to delete from the database
            Dim strSql As String = "DELETE FROM [Product] WHERE [ProductID] = @ProductID"

            ' open a command object on the record to delete
            Using cmdDelete As SqlCommand = New SqlCommand(strSql, scConnection)

                With cmdDelete

                    ' CommandTimeout is in seconds, so the delete gives up after 15 seconds
                    ' instead of the SqlCommand default of 30.
                    .CommandTimeout = 15

                    ' set parameter values
                    .Parameters.AddWithValue("@ProductID", intProductID)

                    ' execute the command
                    .ExecuteNonQuery()

                End With

            End Using

        Catch tae As Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown as is, so the generic handler
            ' below does not wrap it in an ApplicationException.
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.Delete: " & _
                "Error deleting data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    )
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            ' Collects one "[column] = @name" term per parameter. They are joined only after every
            ' name has passed the check, so a bad name stops the call before any SQL runs.
            Dim alstWhereFields As New List(Of String)

            ' define sql to delete from the database
            strSql = "DELETE FROM [Product]"

            ' add a where clause for each parameter
            For Each spParam In aspParams
                ' The name serves both as the SQL placeholder and, trimmed, as the column, so it
                ' must start with @. The ApplicationException thrown here is itself caught below
                ' and wrapped again with the Delete prefix.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Trim removes @ from both ends and the result is bracketed, so @PriceLvl1 gives
                ' [PriceLvl1] = @PriceLvl1. A LikeParam value is compared with = here, so its %
                ' characters are matched literally by SQL Server, not as wildcards.
                alstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
            Next
            ' Join is skipped for an empty list, which leaves the unfiltered DELETE text.
            If alstWhereFields.Count > 0 Then strSql &= _
                " WHERE " & Join(alstWhereFields.ToArray, " AND ")

            ' open a command object on the record to delete
            Using cmdDelete As SqlCommand = New SqlCommand(strSql, scConnection)

                ' The same SqlParameter objects that produced the WHERE terms are added to the
                ' command, so each placeholder finds the value whose name created it.
                With cmdDelete

                    ' Same 15-second limit as the single-key overload.
                    .CommandTimeout = 15

                    ' add the parameters
                    .Parameters.AddRange(aspParams)

                    ' execute the command
                    .ExecuteNonQuery()

                End With

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.Delete: " & _
                "Error deleting data from table ""Product"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same single-key delete as the first overload, but the command is enlisted in stTransaction,
    ''' so the row is gone for good only if the caller commits. SqlCommand refuses to execute on a
    ''' connection with a pending local transaction unless the command carries that transaction, so
    ''' deletes inside one must come through this overload.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intProductID As Integer _
    )
        Try
            ' define sql to delete from the database
            Dim strSql As String = "DELETE FROM [Product] WHERE [ProductID] = @ProductID"

            ' open a command object on the record to delete
            Using cmdDelete As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                With cmdDelete

                    ' 15-second limit; a timeout here leaves the transaction open for the caller
                    ' to roll back or commit.
                    .CommandTimeout = 15

                    ' set parameter values
                    .Parameters.AddWithValue("@ProductID", intProductID)

                    ' execute the command
                    .ExecuteNonQuery()

                End With

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.Delete: " & _
                "Error deleting data from table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same ANDed equality WHERE clause as the non-transactional ParamArray overload and
    ''' runs it inside stTransaction. A rollback by the caller restores every deleted row, including
    ''' the whole table when no parameters were given.
    ''' </summary>
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    )
        Try
            Dim strSql As String
            Dim spParam As SqlClient.SqlParameter
            Dim alstWhereFields As New List(Of String)

            ' define sql to delete from the database
            strSql = "DELETE FROM [Product]"

            ' add a where clause for each parameter
            For Each spParam In aspParams
                ' A bad name throws before any SQL runs, so nothing has been executed in the
                ' transaction; the caller still decides what to do with it.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Same column-from-name rule as the non-transactional overload: @ProductID becomes
                ' [ProductID] = @ProductID.
                alstWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & _
                    "] = " & spParam.ParameterName)
            Next
            ' With no terms the statement stays DELETE FROM [Product] and affects the whole table
            ' inside the transaction.
            If alstWhereFields.Count > 0 Then strSql &= _
                " WHERE " & Join(alstWhereFields.ToArray, " AND ")

            ' open a command object on the record to delete
            Using cmdDelete As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                With cmdDelete

                    .CommandTimeout = 15

                    ' add the parameters
                    .Parameters.AddRange(aspParams)

                    ' execute the command
                    .ExecuteNonQuery()

                End With

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.Delete: " & _
                "Error deleting data from table ""Product"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the first row of an in-memory table whose columns equal all the given values, by
    ''' turning each parameter into a DataTable filter expression rather than SQL, so no database is
    ''' contacted. Returns Nothing when no row matches or the table is empty. With no parameters the
    ''' joined filter is an empty string, which DataTable.Select treats as no filter, so the first
    ''' row Select returns is the result.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
        ByVal dtTable As clsRalbetoDtProduct, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsRalbetoDrProduct
        Dim spParam As SqlClient.SqlParameter
        ' Holds one "Column = literal" term per parameter. Unlike Delete, the column name is not
        ' bracketed, so it has to be a plain identifier in filter syntax.
        Dim alstFilter As New List(Of String)
        Dim drMatchedRows() As clsRalbetoDrProduct

        ' Building the filter and running Select both sit inside the Try, so a bad name, an
        ' unsupported value type or an unknown column all surface as one wrapped
        ' ApplicationException.
        Try
            For Each spParam In aspParams
                ' Checked before Substring(1) so that dropping the first character removes exactly
                ' the @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The type tests run in order and the first match decides how the literal is
                ' written. Strings are quoted with each ' doubled, so O'Neil becomes
                ' ProductDescription = 'O''Neil'.
                If TypeOf spParam.Value Is String Then
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which filter syntax reads as Boolean
                    ' literals: ParamProductInactive(False) yields ProductInactive = False.
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the # delimiters of filter expressions with the invariant culture
                    ' and a fixed month/day/year pattern, so the current culture cannot change the
                    ' text. Seven fraction digits keep the full tick precision of the value.
                    alstFilter.Add(String.Format( _
                        Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & _
                        " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers, including the Decimal values of the Money builders, are formatted
                    ' with the invariant culture so the decimal separator is always a period: 12.5
                    ' gives ProductPrice = 12.5 even under a culture that uses a comma. Numeric
                    ' strings never reach this test because the String branch runs first.
                    alstFilter.Add(String.Format( _
                        Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & _
                        " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is written as its string form in quotes.
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type stops the whole lookup. A parameter whose Value is
                    ' Nothing also lands here, fails on GetType, and surfaces as the wrapped error
                    ' below.
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & _
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' All terms are ANDed. A column name not present in dtTable makes Select throw, and
            ' that error is wrapped below.
            drMatchedRows = dtTable.Select(String.Join(" AND ", alstFilter.ToArray))
            ' Covers both a Nothing result and an empty array, so callers only have to test the
            ' return value for Nothing.
            If drMatchedRows Is Nothing OrElse _
                drMatchedRows.Length = 0 Then Return Nothing

            ' With several matches only the first is returned and the rest are ignored.
            Return drMatchedRows(0)

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.LookupDataRowFromTable: " & _
                "Error filtering data in table ""Product"": " & _
                ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same filter as LookupDataRowFromTable but returns all matches, copied into a new
    ''' clsRalbetoDtProduct. With no matches the result is an empty table, never Nothing. With no
    ''' parameters every row is copied.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
        ByVal dtTable As clsRalbetoDtProduct, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsRalbetoDtProduct
        Dim alstFilter As New List(Of String)
        Dim spParam As SqlClient.SqlParameter
        Dim drMatchedRows() As clsRalbetoDrProduct
        Dim drMatched As clsRalbetoDrProduct
        Dim dtReturn As clsRalbetoDtProduct

        Try
            ' The result is a new instance of the same typed table, so imported rows keep its
            ' column layout. Edits to the returned rows do not reach dtTable, because ImportRow
            ' copies rather than moves.
            dtReturn = New clsRalbetoDtProduct
            ' Builds the filter exactly as LookupDataRowFromTable does, with the same type
            ' branches in the same order; a change to one branch belongs in both functions.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    alstFilter.Add(String.Format( _
                        Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spParam.ParameterName.Substring(1) & _
                        " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    alstFilter.Add(String.Format( _
                        Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spParam.ParameterName.Substring(1) & _
                        " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    alstFilter.Add(spParam.ParameterName.Substring(1) & _
                        " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException( _
                        "Cannot select by data type '" & _
                        spParam.Value.GetType.ToString & _
                        "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' A filter naming a column absent from dtTable makes Select throw, and that error is
            ' wrapped below.
            drMatchedRows = dtTable.Select(String.Join(" AND ", alstFilter.ToArray))
            If Not drMatchedRows Is Nothing Then
                For Each drMatched In drMatchedRows
                    ' ImportRow copies the current and original values along with the RowState, so
                    ' imported rows keep their Added, Modified or Unchanged state.
                    dtReturn.ImportRow(drMatched)
                Next
            End If

        Catch tae As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' catch any errors
            Throw New ApplicationException( _
                "clsRalbetoDbProduct.LookupDataTableFromTable: " & _
                "Error filtering data in table ""Product"": " & _
                ex.Message, ex)
        End Try

        ' Reached only when the Try completes. Any failure while filtering or importing has
        ' already thrown, so a partly filled table is never returned.
        Return dtReturn

    End Function

    ''' <summary>
    ''' Each builder below returns a new SqlParameter whose name is the Product column it targets;
    ''' that naming is what lets Delete and the lookup functions derive the column from the name.
    ''' ProductID goes as a 32-bit Int.
    ''' </summary>
    Friend Shared Function ParamProductID( _
        ByVal intProductID As Integer _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductID", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intProductID}

    End Function

    ''' <summary>
    ''' VarChar with no Size set, so SqlClient infers the size from the value. A Nothing argument is
    ''' stored as the Value unchanged, unlike the Nothing-to-DBNull string builders further down.
    ''' </summary>
    Friend Shared Function ParamProductPLUCode( _
        ByVal strProductPLUCode As String _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductPLUCode", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strProductPLUCode}

    End Function

    ''' <summary>
    ''' Wraps the text in % for a contains-match under LIKE. A literal %, _ or [ in the input is
    ''' bracketed so it is not treated as a wildcard, so "50%" becomes "%50[%]%". A Nothing
    ''' argument throws, because Replace is called on it.
    ''' </summary>
    Friend Shared Function LikeParamProductPLUCode( _
        ByVal strProductPLUCode As String _
    ) As SqlClient.SqlParameter

        ' Shares its parameter name with ParamProductPLUCode, so the two cannot be told apart by
        ' name. The % pattern acts as a wildcard only where the SQL compares with LIKE.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductPLUCode", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductPLUCode) & "%"}

    End Function

    ''' <summary>
    ''' Non-nullable Integer sent as Int; for an equality filter on the product type.
    ''' </summary>
    Friend Shared Function ParamProductTypeID( _
        ByVal intProductTypeID As Integer _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductTypeID", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intProductTypeID}

    End Function

    Friend Shared Function ParamProductDescription( _
        ByVal strProductDescription As String _
    ) As SqlClient.SqlParameter

        ' Plain equality value for the description, with the same Nothing handling as
        ' ParamProductPLUCode.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strProductDescription}

    End Function

    Friend Shared Function LikeParamProductDescription( _
        ByVal strProductDescription As String _
    ) As SqlClient.SqlParameter

        ' Same contains pattern as LikeParamProductPLUCode, applied to the description under the
        ' same name as ParamProductDescription.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductDescription", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductDescription) & "%"}

    End Function

    Friend Shared Function ParamProductPackagingID( _
        ByVal intProductPackagingID As Integer _
    ) As SqlClient.SqlParameter

        ' Non-nullable Integer sent as Int.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductPackagingID", _
            .SqlDbType = SqlDbType.Int, _
            .Value = intProductPackagingID}

    End Function

    ''' <summary>
    ''' Decimal prices are sent as Money, a SQL Server type that keeps four decimal places.
    ''' </summary>
    Friend Shared Function ParamProductPrice( _
        ByVal decProductPrice As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductPrice", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decProductPrice}

    End Function

    ''' <summary>
    ''' PriceLvl1 through PriceLvl20 are twenty builders that differ only in the number in their
    ''' name. Each maps a non-nullable Decimal to a Money parameter named after its column.
    ''' </summary>
    Friend Shared Function ParamPriceLvl1( _
        ByVal decPriceLvl1 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl1", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl1}

    End Function

    Friend Shared Function ParamPriceLvl2( _
        ByVal decPriceLvl2 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl2", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl2}

    End Function

    Friend Shared Function ParamPriceLvl3( _
        ByVal decPriceLvl3 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl3", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl3}

    End Function

    Friend Shared Function ParamPriceLvl4( _
        ByVal decPriceLvl4 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl4", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl4}

    End Function

    Friend Shared Function ParamPriceLvl5( _
        ByVal decPriceLvl5 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl5", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl5}

    End Function

    Friend Shared Function ParamPriceLvl6( _
        ByVal decPriceLvl6 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl6", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl6}

    End Function

    Friend Shared Function ParamPriceLvl7( _
        ByVal decPriceLvl7 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl7", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl7}

    End Function

    Friend Shared Function ParamPriceLvl8( _
        ByVal decPriceLvl8 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl8", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl8}

    End Function

    Friend Shared Function ParamPriceLvl9( _
        ByVal decPriceLvl9 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl9", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl9}

    End Function

    Friend Shared Function ParamPriceLvl10( _
        ByVal decPriceLvl10 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl10", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl10}

    End Function

    Friend Shared Function ParamPriceLvl11( _
        ByVal decPriceLvl11 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl11", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl11}

    End Function

    Friend Shared Function ParamPriceLvl12( _
        ByVal decPriceLvl12 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl12", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl12}

    End Function

    Friend Shared Function ParamPriceLvl13( _
        ByVal decPriceLvl13 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl13", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl13}

    End Function

    Friend Shared Function ParamPriceLvl14( _
        ByVal decPriceLvl14 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl14", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl14}

    End Function

    Friend Shared Function ParamPriceLvl15( _
        ByVal decPriceLvl15 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl15", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl15}

    End Function

    Friend Shared Function ParamPriceLvl16( _
        ByVal decPriceLvl16 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl16", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl16}

    End Function

    Friend Shared Function ParamPriceLvl17( _
        ByVal decPriceLvl17 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl17", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl17}

    End Function

    Friend Shared Function ParamPriceLvl18( _
        ByVal decPriceLvl18 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl18", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl18}

    End Function

    Friend Shared Function ParamPriceLvl19( _
        ByVal decPriceLvl19 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl19", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl19}

    End Function

    Friend Shared Function ParamPriceLvl20( _
        ByVal decPriceLvl20 As Decimal _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@PriceLvl20", _
            .SqlDbType = SqlDbType.Money, _
            .Value = decPriceLvl20}

    End Function

    ''' <summary>
    ''' Booleans are sent as Bit. In the lookup functions the same value becomes a True or False
    ''' literal instead.
    ''' </summary>
    Friend Shared Function ParamProductInactive( _
        ByVal blnProductInactive As Boolean _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductInactive", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnProductInactive}

    End Function

    ''' <summary>
    ''' Non-nullable Boolean sent as Bit, like ProductInactive.
    ''' </summary>
    Friend Shared Function ParamProductWeightBased( _
        ByVal blnProductWeightBased As Boolean _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductWeightBased", _
            .SqlDbType = SqlDbType.Bit, _
            .Value = blnProductWeightBased}

    End Function

    ''' <summary>
    ''' The barcode is a Long sent as BigInt, so values beyond the 32-bit range are kept intact.
    ''' </summary>
    Friend Shared Function ParamProductEANBarcode( _
        ByVal lngProductEANBarcode As Long _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductEANBarcode", _
            .SqlDbType = SqlDbType.BigInt, _
            .Value = lngProductEANBarcode}

    End Function

    ''' <summary>
    ''' Plain VarChar equality builder for CyhperType, paired with LikeParamCyhperType below under
    ''' the same parameter name.
    ''' </summary>
    Friend Shared Function ParamCyhperType( _
        ByVal strCyhperType As String _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@CyhperType", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strCyhperType}

    End Function

    Friend Shared Function LikeParamCyhperType( _
        ByVal strCyhperType As String _
    ) As SqlClient.SqlParameter

        ' Same contains pattern as the other LikeParam builders.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@CyhperType", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strCyhperType) & "%"}

    End Function

    ''' <summary>
    ''' Nullable builders turn a missing value into DBNull.Value, so SQL Server receives NULL.
    ''' Passed to Delete, that yields [CompanyTypeID] = NULL, which under the default ANSI_NULLS
    ''' setting matches no row.
    ''' </summary>
    Friend Shared Function ParamCompanyTypeID( _
        ByVal shtCompanyTypeID As System.Nullable(Of Int16) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@CompanyTypeID"
        paramReturn.SqlDbType = SqlDbType.SmallInt
        If Not shtCompanyTypeID.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            ' Boxing a Nullable that has a value stores the underlying Int16, not the Nullable
            ' wrapper.
            paramReturn.Value = shtCompanyTypeID
        End If

        Return paramReturn
    End Function

    Friend Shared Function ParamProductAccountingCode( _
        ByVal strProductAccountingCode As String _
    ) As SqlClient.SqlParameter

        ' Non-nullable string builder; Nothing is stored as the Value unchanged.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductAccountingCode", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = strProductAccountingCode}

    End Function

    Friend Shared Function LikeParamProductAccountingCode( _
        ByVal strProductAccountingCode As String _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductAccountingCode", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductAccountingCode) & "%"}

    End Function

    ''' <summary>
    ''' Nullable Boolean sent as Bit, with no value becoming DBNull.Value as for CompanyTypeID.
    ''' </summary>
    Friend Shared Function ParamProductTax( _
        ByVal blnProductTax As System.Nullable(Of Boolean) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductTax"
        paramReturn.SqlDbType = SqlDbType.Bit
        If Not blnProductTax.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = blnProductTax
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Int32; no value becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamProductLocationID( _
        ByVal intProductLocationID As System.Nullable(Of Int32) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductLocationID"
        paramReturn.SqlDbType = SqlDbType.Int
        If Not intProductLocationID.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = intProductLocationID
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Weight is sent as Money like the prices, so it is held with four decimal places.
    ''' </summary>
    Friend Shared Function ParamProductWeight( _
        ByVal decProductWeight As System.Nullable(Of Decimal) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductWeight"
        paramReturn.SqlDbType = SqlDbType.Money
        If Not decProductWeight.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = decProductWeight
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' String form of the nullable pattern: a Nothing argument becomes DBNull.Value, so SQL Server
    ''' receives NULL.
    ''' </summary>
    Friend Shared Function ParamProductTypeOrder( _
        ByVal strProductTypeOrder As String _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductTypeOrder"
        paramReturn.SqlDbType = SqlDbType.VarChar
        If strProductTypeOrder Is Nothing Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = strProductTypeOrder
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Contains pattern under the same name as ParamProductTypeOrder.
    ''' </summary>
    Friend Shared Function LikeParamProductTypeOrder( _
        ByVal strProductTypeOrder As String _
    ) As SqlClient.SqlParameter

        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductTypeOrder", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductTypeOrder) & "%"}

    End Function

    ''' <summary>
    ''' Nullable Int16 sent as SmallInt, the same pattern as CompanyTypeID.
    ''' </summary>
    Friend Shared Function ParamSpecieCode( _
        ByVal shtSpecieCode As System.Nullable(Of Int16) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@SpecieCode"
        paramReturn.SqlDbType = SqlDbType.SmallInt
        If Not shtSpecieCode.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = shtSpecieCode
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Int32; no value becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamProductAreaID( _
        ByVal intProductAreaID As System.Nullable(Of Int32) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductAreaID"
        paramReturn.SqlDbType = SqlDbType.Int
        If Not intProductAreaID.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = intProductAreaID
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Int32 sent as Int; no value becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamProductGroupID( _
        ByVal intProductGroupID As System.Nullable(Of Int32) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductGroupID"
        paramReturn.SqlDbType = SqlDbType.Int
        If Not intProductGroupID.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = intProductGroupID
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Decimal sent as Money, like ProductWeight.
    ''' </summary>
    Friend Shared Function ParamProductCost( _
        ByVal decProductCost As System.Nullable(Of Decimal) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductCost"
        paramReturn.SqlDbType = SqlDbType.Money
        If Not decProductCost.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = decProductCost
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Boolean sent as Bit; no value becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamProductOrderWarn( _
        ByVal blnProductOrderWarn As System.Nullable(Of Boolean) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductOrderWarn"
        paramReturn.SqlDbType = SqlDbType.Bit
        If Not blnProductOrderWarn.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = blnProductOrderWarn
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' The two custom text builders and the customer code builder all map Nothing to DBNull.Value,
    ''' and each pairs with a LikeParam builder of the same parameter name.
    ''' </summary>
    Friend Shared Function ParamProductCustomText1( _
        ByVal strProductCustomText1 As String _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductCustomText1"
        paramReturn.SqlDbType = SqlDbType.VarChar
        If strProductCustomText1 Is Nothing Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = strProductCustomText1
        End If

        Return paramReturn
    End Function

    Friend Shared Function LikeParamProductCustomText1( _
        ByVal strProductCustomText1 As String _
    ) As SqlClient.SqlParameter

        ' Contains pattern under the same name as ParamProductCustomText1.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductCustomText1", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductCustomText1) & "%"}

    End Function

    Friend Shared Function ParamProductCustomText2( _
        ByVal strProductCustomText2 As String _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductCustomText2"
        paramReturn.SqlDbType = SqlDbType.VarChar
        If strProductCustomText2 Is Nothing Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = strProductCustomText2
        End If

        Return paramReturn
    End Function

    Friend Shared Function LikeParamProductCustomText2( _
        ByVal strProductCustomText2 As String _
    ) As SqlClient.SqlParameter

        ' Contains pattern under the same name as ParamProductCustomText2.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductCustomText2", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductCustomText2) & "%"}

    End Function

    Friend Shared Function ParamProductCustomerCode( _
        ByVal strProductCustomerCode As String _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductCustomerCode"
        paramReturn.SqlDbType = SqlDbType.VarChar
        If strProductCustomerCode Is Nothing Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = strProductCustomerCode
        End If

        Return paramReturn
    End Function

    Friend Shared Function LikeParamProductCustomerCode( _
        ByVal strProductCustomerCode As String _
    ) As SqlClient.SqlParameter

        ' Contains pattern under the same name as ParamProductCustomerCode.
        Return New SqlClient.SqlParameter With { _
            .ParameterName = "@ProductCustomerCode", _
            .SqlDbType = SqlDbType.VarChar, _
            .Value = "%" & EscapeLikeWildcards(strProductCustomerCode) & "%"}

    End Function

    ''' <summary>
    ''' Nullable Boolean sent as Bit; no value becomes DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamProductIsSynch( _
        ByVal blnProductIsSynch As System.Nullable(Of Boolean) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@ProductIsSynch"
        paramReturn.SqlDbType = SqlDbType.Bit
        If Not blnProductIsSynch.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = blnProductIsSynch
        End If

        Return paramReturn
    End Function

    ''' <summary>
    ''' Nullable Int32 sent as Int; no value becomes DBNull.Value, which in a Delete equality term
    ''' matches no row.
    ''' </summary>
    Friend Shared Function ParamPackSizeID( _
        ByVal intPackSizeID As System.Nullable(Of Int32) _
    ) As SqlClient.SqlParameter
        Dim paramReturn As New SqlClient.SqlParameter()

        paramReturn.ParameterName = "@PackSizeID"
        paramReturn.SqlDbType = SqlDbType.Int
        If Not intPackSizeID.HasValue Then
            paramReturn.Value = System.DBNull.Value
        Else
            paramReturn.Value = intPackSizeID
        End If

        Return paramReturn
    End Function

End Class
