' Reads rows of the KnockingBox table over a caller-supplied SqlConnection and returns them as the
' typed row, DataTable or DataSet classes clsDrKnockingBox, clsDtKnockingBox and clsDsKnockingBox.
' Every method selects the same fixed column list and runs one SELECT through a SqlCommand and
' SqlDataAdapter with a 30-second timeout. The filtered overloads build their WHERE clause from
' the names of the SqlParameters passed in. The Sort overloads add an ORDER BY term produced by
' OrderByTerm. Any failure except a thread abort is rethrown as an ApplicationException that
' carries the method name and the original exception as InnerException.
Partial Friend NotInheritable Class clsDbKnockingBox


#Region " Select "

    ''' <summary>
    ''' Selects one row from table "KnockingBox" for key [fldKnockingBoxID].
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="lngfldKnockingBoxID"></param>
    ''' <returns>clsDrKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDrKnockingBox

        ' The column list names each column explicitly, in the same order in every method, so the
        ' adapter maps them by name onto the typed table's columns; a column added to the typed
        ' table must also be added to this string here and in every other method of this class.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        ' The key is passed as the parameter @fldKnockingBoxID rather than joined into the text,
        ' so the value never becomes part of the SQL string.
        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

        ' This stays Nothing when no row matches the key, so callers must test the result for
        ' Nothing before using it.
        Dim clsReturnValue As clsDrKnockingBox = Nothing

        Try

            ' The command is bound to the caller's connection; this method never opens or closes
            ' it, and DataAdapter.Fill leaves an already-open connection open.
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds, so a query that runs longer than 30 seconds fails
                ' and is wrapped by the Catch below.
                cmData.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so the Long key is sent as
                ' a bigint.
                cmData.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    ' The table only serves to collect the result here; the method hands out a
                    ' single row from it.
                    Using tbData As New clsDtKnockingBox
                        ' Fill adds one row per record returned, so for a key that exists the
                        ' table holds one row and for a missing key it holds none.
                        da.Fill(tbData)
                        ' With zero rows the return value stays Nothing; if several rows shared
                        ' the key, only the first would be returned.
                        If tbData.Rows.Count() > 0 Then
                            ' CType casts the generic DataRow to the typed row class; if a row
                            ' were of another type this throws InvalidCastException, which the
                            ' generic Catch wraps.
                            clsReturnValue = CType(tbData.Rows(0), clsDrKnockingBox)
                        End If
                    End Using

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw passes ThreadAbortException on unchanged with its stack trace; this
            ' Catch must stay before the general one, because Catch clauses are tried in order and
            ' the general one would otherwise wrap it.
            Throw
        Catch ex As Exception
            ' The wrapper prefixes the method name and keeps the original exception as
            ' InnerException, so the SqlException details stay available to the caller.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataRow: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

        ' The return sits after End Try, so it is reached only when no exception was thrown.
        Return clsReturnValue

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtKnockingBox

        ' The same column list as GetDataRow, selected here with no WHERE clause, so every row of
        ' the table is read.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox]"

        Try
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    ' A new table is created on each call and handed to the caller, so it is not
                    ' disposed here.
                    Dim tbData As New clsDtKnockingBox
                    ' On an empty KnockingBox table Fill adds no rows and the caller gets an empty
                    ' table, not Nothing.
                    da.Fill(tbData)
                    ' Returning from inside the Using blocks still disposes the adapter and
                    ' command before control leaves the method.
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Both the '@' check and SQL errors end up here as an ApplicationException prefixed
            ' with the method name.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtKnockingBox

        ' The column list matches GetDataTable; only the ORDER BY term differs.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        ' strOrderBy is appended exactly as given; an empty one leaves the rows unsorted.
        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)

        ' The ORDER BY text built above is part of the command text itself, not a parameter, so
        ' whatever OrderByTerm returns runs as SQL.
        Try
            ' The command runs on the caller's open connection with the 30-second limit used
            ' throughout this class.
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from the sorted query are wrapped in the same way as in the unsorted
            ' overload.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for a given WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox

        ' The same column list as the other methods; only the WHERE clause built below from the
        ' parameters differs.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            ' asParams collects one "[column] = @name" condition per SqlParameter passed in.
            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            ' Each parameter name doubles as the column name, so a caller must name a parameter
            ' after the column it filters, e.g. "@fldKnockingBoxSex" for [fldKnockingBoxSex].
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is checked before it is used as a placeholder; a name without '@'
                ' throws inside the Try and is therefore wrapped again by the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldKnockingBoxSex" yields the
                ' condition "[fldKnockingBoxSex] = @fldKnockingBoxSex"; a name that is not a
                ' column makes the query fail at run time.
                asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, so the call returns every row, the same as the
            ' parameterless overload.
            If asParams.Count > 0 Then
                ' Conditions are joined with AND, so a row must match all of them; two parameters
                ' @fldKnockingBoxSex and @fldKnockingBoxProcessed give " WHERE [fldKnockingBoxSex]
                ' = @fldKnockingBoxSex AND [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed".
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If

            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command's collection as they
                ' are; SqlClient allows a parameter to belong to only one collection at a time.
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    ' The command already holds both the WHERE text and its parameters, so Fill
                    ' returns only the matching rows, or an empty table.
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures from the '@' check, the WHERE text or the query itself are all wrapped in
            ' the same ApplicationException.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for a given WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox

        ' The same column list as the other methods, used together with both a WHERE and an ORDER
        ' BY clause.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            ' The WHERE clause is built exactly as in the unsorted overload with parameters: each
            ' parameter name becomes both the column and its placeholder.
            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name comes from the parameter name with '@' removed, e.g.
                ' "@fldKnockingBoxID" gives "[fldKnockingBoxID] = @fldKnockingBoxID".
                asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asParams.Count > 0 Then
                ' With no parameters no WHERE is added, and the text goes straight from FROM
                ' [KnockingBox] to ORDER BY.
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If
            ' ORDER BY has to follow the WHERE clause, so it is appended only after all the
            ' conditions are built. An empty strOrderBy leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The final text has the form SELECT columns FROM [KnockingBox] WHERE … ORDER BY …,
            ' run on the caller's open connection.
            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                ' The parameters must be added before Fill runs, since each placeholder in the
                ' WHERE text needs a matching parameter on the command.
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for the LIKE clause(s).
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox

        ' The same column list as the other methods; the WHERE clause below mixes LIKE and =
        ' conditions.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            ' The same '@' check and name-to-column rule as in GetDataTable apply to each
            ' parameter here.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The operator is chosen by the runtime type of the value: a String value gets
                ' LIKE, and any other value, including DBNull or Nothing, gets =.
                If TypeOf spParam.Value Is String Then
                    ' With LIKE the caller's string can hold SQL wildcards; a value of "AB%" for
                    ' @fldKnockingBoxEarTag matches ear tags starting with "AB", and a string
                    ' without wildcards matches like an equality.
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as a Long for @fldKnockingBoxID or a Boolean for
                    ' @fldKnockingBoxProcessed are compared with =, so wildcards only apply to
                    ' text.
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asParams.Count > 0 Then
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If

            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                ' The parameter values are sent unchanged; any wildcard characters must already be
                ' in the string the caller passed.
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for the LIKE clause(s).
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox

        ' The same column list, used with LIKE/= conditions and an ORDER BY term.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataTableLike, a String value gives a LIKE condition and any other
                ' value an = condition.
                If TypeOf spParam.Value Is String Then
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asParams.Count > 0 Then
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If
            ' This is appended after the WHERE clause, for the same reason as in GetDataTableSort.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' The text ends with the ORDER BY term after the LIKE conditions, so sorting is
            ' applied to the filtered rows only.
            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " DataTable "


    ''' <summary>
    ''' Selects one row from table "KnockingBox" for key [fldKnockingBoxID].
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="lngfldKnockingBoxID"></param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox

        ' The same key lookup as GetDataRow, but the result is returned as a whole table instead
        ' of a single row.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        ' The key is matched with = through the @fldKnockingBoxID parameter.
        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

        Try

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                ' The Long key is sent as a bigint parameter, as in GetDataRow.
                cmData.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    ' A key with no matching row gives an empty table rather than Nothing, unlike
                    ' GetDataRow.
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Selects rows from table "KnockingBox" for key [fldKnockingBoxID].
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="lngfldKnockingBoxID"></param>
    ''' <returns>clsDtKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDtKnockingBox

        ' The same column list, filtered by the key and then sorted.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        ' The WHERE on the key comes before ORDER BY, as SQL requires; the ORDER BY term applies
        ' only to the rows that match the key.
        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox] " & _
            "WHERE [fldKnockingBoxID] = @fldKnockingBoxID " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

        Try

            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                ' Only the key is a parameter; the ORDER BY term is part of the command text.
                cmData.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim tbData As New clsDtKnockingBox
                    da.Fill(tbData)
                    Return tbData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataTable: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " DataSet "

    ''' <summary>
    ''' Selects rows from table "KnockingBox".
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <returns>clsDsKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsKnockingBox

        ' The same column list as the table methods, loaded into a typed DataSet instead of a
        ' DataTable.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox]"

        Try
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    ' A new typed DataSet is created per call and returned to the caller without
                    ' being disposed.
                    Dim dsData As New clsDsKnockingBox
                    ' Fill(DataSet, "KnockingBox") loads the rows into the DataSet table named
                    ' "KnockingBox", so this name must match the table name used by
                    ' clsDsKnockingBox for the rows to land in its typed table.
                    da.Fill(dsData, "KnockingBox")
                    Return dsData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' DataSet errors are wrapped with the GetDataSet prefix and the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox".
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <returns>clsDsKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsKnockingBox

        ' The same column list as GetDataSet, with the ORDER BY term added below.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        ' strOrderBy is used verbatim after ORDER BY; an empty one leaves the rows unsorted.
        Dim strSQL As String = _
            "SELECT " & asParameters & " FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)

        ' Only the ORDER BY term distinguishes this query from GetDataSet.
        Try
            Using cmData As New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    ' Rows are loaded in the order the query returns them, so the sort carries
                    ' over to the DataSet table.
                    Dim dsData As New clsDsKnockingBox
                    da.Fill(dsData, "KnockingBox")
                    Return dsData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for a given WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDsKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKnockingBox

        ' The same column list; the WHERE clause is built from the parameter names as in
        ' GetDataTable.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes "[column] = @name" with '@' trimmed from the name; with
                ' no parameters no WHERE is added and every row is returned.
                asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asParams.Count > 0 Then
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If

            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    ' The filtered rows fill a new typed DataSet rather than a standalone table.
                    Dim dsData As New clsDsKnockingBox
                    ' As in GetDataSet, the source table name "KnockingBox" decides which DataSet
                    ' table is filled.
                    da.Fill(dsData, "KnockingBox")
                    Return dsData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for a given WHERE clause.
    ''' </summary>
    ''' <param name="strOrderBy">ORDER BY clause (exluding the words "ORDER BY"), or empty for no sort order.</param>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDsKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKnockingBox

        ' The same column list, filtered by equality conditions and then sorted.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter here uses =, even for strings; use GetDataTableLikeSort for
                ' wildcard matching on text.
                asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asParams.Count > 0 Then
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If
            ' This is appended after the WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim dsData As New clsDsKnockingBox
                    ' The sorted, filtered rows are loaded into the "KnockingBox" table of a new
                    ' typed DataSet.
                    da.Fill(dsData, "KnockingBox")
                    Return dsData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from table "KnockingBox" for the LIKE clause(s).
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection.</param>
    ''' <param name="aspParams">One or more SqlParameters containing column names and values</param>
    ''' <returns>clsDsKnockingBox</returns>
    ''' <remarks>
    ''' Throws ApplicationException if error occurs reading data.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKnockingBox

        ' The same column list; each condition below uses LIKE or = depending on the parameter
        ' value's type.
        Dim asParameters As String = _
            "[fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], " & _
            "[fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]"

        Try

            Dim asParams As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & asParameters & " FROM [KnockingBox]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives a LIKE condition, so wildcards work on text columns, while
                ' any other value type is matched with =.
                If TypeOf spParam.Value Is String Then
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asParams.Count > 0 Then
                strSQL &= " WHERE " & Join(asParams.ToArray, " AND ")
            End If

            Using cmData = New SqlClient.SqlCommand(strSQL, scConnection)
                cmData.CommandTimeout = 30
                cmData.Parameters.AddRange(aspParams)

                Using da As New SqlClient.SqlDataAdapter(cmData)

                    Dim dsData As New clsDsKnockingBox
                    ' The rows matched by the mixed LIKE/= conditions fill the "KnockingBox" table
                    ' of the DataSet.
                    da.Fill(dsData, "KnockingBox")
                    Return dsData

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors from the '@' check or the query are wrapped with the GetDataSet prefix, like
            ' the other DataSet methods.
            Throw New System.ApplicationException("clsDbKnockingBox.GetDataSet: " & _
                    "Error retrieving data from table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
