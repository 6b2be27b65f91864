' Reads rows of the Grade table into a clsDsGrade data set, a clsDtGrade table or a single
' clsDrGrade row, through a family of shared functions that differ in filter, sort and connection
' handling. Every function selects the same ten columns. The filtered variants build a WHERE
' clause from the caller's SqlParameter names joined with AND, using LIKE for String values in the
' Like variants and equality otherwise, and the sort variants append an ORDER BY text that
' ValidOrderBy checks first. Data-set functions open and close their own connection from
' modGlobals.Connection.PcsConnectionString, while table and row functions run on a connection the
' caller supplies. Any failure other than a thread abort is rethrown as ApplicationException
' wrapping the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbGrade	'Gets data from & save to Grade table
#Region "Public Methods"

    ''' <summary>
    ''' Builds a filtered and sorted query on its own connection. Each parameter becomes one AND
    ''' term: a LIKE term when its Value is a String, and an equality term otherwise. With no
    ''' parameters every row is read, still sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
     ByVal ParamArray aspParams As SqlParameter() _
 ) _
     As clsDsGrade
        ' The parameter-name checks and the sort validation run inside this Try as well, so every
        ' failure leaves through the same two catches below.
        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()
            ' This column list is repeated word for word in every query of this class, so a change
            ' to the columns has to be made in each function.
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"

            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                ' A name without '@' is rejected before any connection is opened, because the same
                ' name supplies both the column and the placeholder.
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Check for string to simulate LIKE comparison.  Only % characters in VALUE will be considered wildcards
                If TypeOf param.Value Is String Then
                    ' The name does double duty: with '@' trimmed it is the bracketed column, and
                    ' unchanged it is the placeholder. For example, @fldSexCode with value "M%"
                    ' adds [fldSexCode] LIKE @fldSexCode.
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    ' Non-string values, such as numbers, booleans and DBNull, compare with
                    ' equality. A DBNull value therefore matches no row under the default
                    ' ANSI_NULLS setting, since = NULL is never true.
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            If sWhereParts.Count > 0 Then
                ' Example: @fldSpecieCode = 2 and @fldGradeDescription = "Heavy%" give WHERE
                ' [fldSpecieCode] = @fldSpecieCode AND [fldGradeDescription] LIKE
                ' @fldGradeDescription. SqlClient binds placeholders by name, so the parameter
                ' order only decides the order of the terms.
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause on every call. Because ValidOrderBy runs
            ' inside this Try, a rejected sort text reaches the caller as ApplicationException,
            ' with the ArgumentException as its InnerException.
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)


            ' The function owns this connection: it is opened here and disposed by Using whether
            ' or not the query fails, so nothing stays open after return.
            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    ' A query running longer than 30 seconds ends with a SqlException, which the
                    ' general catch below wraps.
                    oCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached as they are, so their names
                    ' must match the placeholders already written into the WHERE clause.
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        ' A fresh set is created on each call. When no row matches, the set is
                        ' still returned with an empty Grade table, not Nothing.
                        GetDataSetLikeSort = New clsDsGrade
                        ' Fill loads the rows into the table named Grade inside the set, which is
                        ' the name the callers of the set read from.
                        oDataAdapter.Fill(GetDataSetLikeSort, "Grade")
                    End Using
                End Using

                ' Dispose at the end of Using would also close the connection, so it is released
                ' on the error path too.
                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged. This catch has to stay above the general one,
            ' because VB uses the first Catch whose type matches.
            Throw
        Catch exExcption As Exception
            ' Every other failure, including the ApplicationException for a bad parameter name, is
            ' wrapped with the table name, and the original is kept as InnerException.
            Throw New ApplicationException( _
              "clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

     ''' <summary>
     ''' Exact lookup by grade code on its own connection. It returns a set whose Grade table holds
     ''' the matching rows, or is empty when the code is unknown.
     ''' </summary>
     Friend Shared Function GetDataSet( _
      ByVal strfldGradeCode As String _
  ) As clsDsGrade
        Try
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]" & _
    " WHERE [fldGradeCode] = @fldGradeCode"

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    oCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET string. A Nothing code sends
                    ' no value, and SqlClient then fails the query, which surfaces here as
                    ' ApplicationException.
                    oCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        GetDataSet = New clsDsGrade
                        oDataAdapter.Fill(GetDataSet, "Grade")
                    End Using
                End Using

                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Same exact lookup as GetDataSet, plus a checked ORDER BY. Because the filter is a single
    ''' grade code, the sort only changes anything when several rows share that code.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
     ByVal strOrderBy As String, _
     ByVal strfldGradeCode As String _
 ) As clsDsGrade
        Try
            ' ValidOrderBy is called while the string is being built, so an invalid sort throws
            ' before any connection is opened.
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]" & _
    " WHERE [fldGradeCode] = @fldGradeCode" & _
    " ORDER BY " & ValidOrderBy(strOrderBy)

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    oCommand.CommandTimeout = 30
                    oCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        GetDataSetSort = New clsDsGrade
                        oDataAdapter.Fill(GetDataSetSort, "Grade")
                    End Using
                End Using

                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataSet: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

     ''' <summary>
     ''' Same query and connection handling as GetDataSet; only the context named in the error
     ''' message differs.
     ''' </summary>
     Friend Shared Function GetRecord( _
    ByVal strfldGradeCode As String _
) As clsDsGrade
        Try
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]" & _
    " WHERE [fldGradeCode] = @fldGradeCode"

            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    oCommand.CommandTimeout = 30
                    oCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        GetRecord = New clsDsGrade
                        oDataAdapter.Fill(GetRecord, "Grade")
                    End Using
                End Using

                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match variant with its own connection. Every parameter, string or not, becomes an
    ''' equality term, and no ORDER BY is added, so row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetRecord( _
  ByVal ParamArray aspParams As SqlParameter() _
) _
  As clsDsGrade
        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                ' Example: @fldGradeActive with value True adds [fldGradeActive] =
                ' @fldGradeActive. A string value here is compared exactly, so a % in it is not a
                ' wildcard.
                sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            ' With no parameters the WHERE clause is left off and the whole table is read.
            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    oCommand.CommandTimeout = 30
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        GetRecord = New clsDsGrade
                        oDataAdapter.Fill(GetRecord, "Grade")
                    End Using
                End Using

                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function


    ''' <summary>
    ''' LIKE variant of GetRecord with no sorting. String values become LIKE terms and others become
    ''' equality terms; the caller places any % wildcards inside the values.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
    ByVal ParamArray aspParams As SqlParameter() _
) _
    As clsDsGrade
        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Check for string to simulate LIKE comparison.  Only % characters in VALUE will be considered wildcards
                If TypeOf param.Value Is String Then
                    ' Example: "A%" for @fldGradeCode matches every grade code that starts with A.
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            Using oConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                oConnection.Open()

                Using oCommand As New SqlCommand(strSQL, oConnection)
                    oCommand.CommandTimeout = 30
                    oCommand.Parameters.AddRange(aspParams)

                    Using oDataAdapter As New SqlDataAdapter(oCommand)
                        GetRecordLike = New clsDsGrade
                        oDataAdapter.Fill(GetRecordLike, "Grade")
                    End Using
                End Using

                oConnection.Close()
            End Using
        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetRecord: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table on the caller's connection and returns only its first row, or Nothing
    ''' when the table is empty. With no WHERE and no ORDER BY, which row comes first is up to the
    ''' server.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection _
   ) As clsDrGrade
        ' The explicit Nothing is what an empty result returns, since the assignment inside the
        ' loop body below only runs when a row exists.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"

            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    Using odtGrade As New clsDtGrade()
                        ' Fill opens a closed connection for the read and closes it afterwards,
                        ' and it leaves an already open one open, so the caller keeps ownership of
                        ' scConnection.
                        oDataAdapter.Fill(odtGrade)
                        If odtGrade.Rows.Count > 0 Then
                            ' The cast needs clsDtGrade to create clsDrGrade rows; otherwise an
                            ' InvalidCastException is raised, and the catch below wraps it.
                            GetDataRow = CType(odtGrade.Rows(0), clsDrGrade)
                        End If
                    End Using
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

   ''' <summary>
   ''' Exact-match filter on the caller's connection, returning the first matching row. Further
   ''' matches are read but dropped, and with no parameters the result is the first row of the whole
   ''' table.
   ''' </summary>
   Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams As SqlParameter() _
 ) _
   As clsDrGrade
        GetDataRow = Nothing
        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                ' Same naming rule as the other builders: @fldDentition becomes [fldDentition] =
                ' @fldDentition.
                sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is final; they bind to the
                ' placeholder names already written into it.
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    Using odtGrade As New clsDtGrade
                        oDataAdapter.Fill(odtGrade)
                        If odtGrade.Rows.Count > 0 Then
                            GetDataRow = CType(odtGrade.Rows(0), clsDrGrade)
                        End If
                    End Using
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    Friend Shared Function GetDataRowLike( _
    ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams As SqlParameter() _
) _
  As clsDrGrade
        GetDataRowLike = Nothing
        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Check for string to simulate LIKE comparison.  Only % characters in VALUE will be considered wildcards
                If TypeOf param.Value Is String Then
                    ' Only a String value turns the term into LIKE; numeric or boolean columns
                    ' stay exact in this variant too.
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    Using odtGrade As New clsDtGrade
                        oDataAdapter.Fill(odtGrade)
                        If odtGrade.Rows.Count > 0 Then
                            ' When no row fits the pattern, the result stays Nothing from the
                            ' assignment before the Try.
                            GetDataRowLike = CType(odtGrade.Rows(0), clsDrGrade)
                        End If
                    End Using
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Single-code lookup on the caller's connection. When the code is not found, the result is
    ''' Nothing rather than an empty row.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlConnection, _
     ByVal strfldGradeCode As String _
 ) As clsDrGrade
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]" & _
    " WHERE [fldGradeCode] = @fldGradeCode"

            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                ' The code is passed as a parameter, not concatenated, so its value never changes
                ' the SQL text.
                oCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    Using odtGrade As New clsDtGrade
                        oDataAdapter.Fill(odtGrade)
                        If odtGrade.Rows.Count > 0 Then
                            GetDataRow = CType(odtGrade.Rows(0), clsDrGrade)
                        End If
                    End Using
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataRow: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

     ''' <summary>
     ''' Reads every row of Grade on the caller's connection into a new clsDtGrade, without filter
     ''' or sort. An empty table comes back empty, not Nothing.
     ''' </summary>
     Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlConnection _
 ) _
     As clsDtGrade

        Try
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"

            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    GetDataTable = New clsDtGrade
                    ' Fill with a DataTable argument loads straight into that table, so no data
                    ' set is needed here.
                    oDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Whole table on the caller's connection, sorted by the checked strOrderBy. The sort text
    ''' comes before the connection in the argument list, unlike the filter-only overloads.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, ByVal scConnection As SqlConnection _
) _
    As clsDtGrade

        Try
            ' ValidOrderBy runs before the command exists, so a bad sort fails without using
            ' scConnection.
            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]" & _
    " ORDER BY " & ValidOrderBy(strOrderBy)

            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    GetDataTableSort = New clsDtGrade
                    oDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter into a table on the caller's connection, with no ORDER BY; the result
    ''' holds every matching row.
    ''' </summary>
    Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
  ByVal ParamArray aspParams As SqlParameter() _
) _
  As clsDtGrade

        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                ' As in GetRecord, every value, strings included, is compared with =.
                sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    GetDataTable = New clsDtGrade
                    oDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter plus sort on the caller's connection; ORDER BY is always added, but
    ''' an empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
         ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal ParamArray aspParams As SqlParameter() _
) _
    As clsDtGrade

        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If
            ' ORDER BY has to come after the WHERE clause, which is why it is appended only once
            ' the filter terms are joined; placing it earlier would make the SQL invalid.
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)


            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    GetDataTableSort = New clsDtGrade
                    oDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function

 ''' <summary>
 ''' LIKE filter into a table on the caller's connection. It returns every matching row rather than
 ''' just the first, with no sorting.
 ''' </summary>
 Friend Shared Function GetDataTableLike( _
     ByVal scConnection As SqlConnection, _
 ByVal ParamArray aspParams As SqlParameter() _
) _
 As clsDtGrade

        Try
            'Create the list for the WHERE clause
            Dim sWhereParts As New List(Of String)()


            Dim strSQL As String = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight]," & _
              " [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode]" & _
              " FROM [Grade]"


            'Always put parameters in the same order they appear in the SELECT statement
            For Each param As SqlParameter In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                  Throw New ApplicationException( _
                          "Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Check for string to simulate LIKE comparison.  Only % characters in VALUE will be considered wildcards
                If TypeOf param.Value Is String Then
                    ' Only String values switch to LIKE; a code passed as a number keeps exact
                    ' matching even in this variant.
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & param.ParameterName)
                Else
                    sWhereParts.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            If sWhereParts.Count > 0 Then
                strSQL &= " WHERE " & Join(sWhereParts.ToArray(), " AND ")
            End If


            'Use connection object passed in
            Using oCommand As New SqlCommand(strSQL, scConnection)
                oCommand.CommandTimeout = 30
                oCommand.Parameters.AddRange(aspParams)

                Using oDataAdapter As New SqlDataAdapter(oCommand)
                    GetDataTableLike = New clsDtGrade
                    ' The rows that match all the terms are loaded; with no parameters, this is
                    ' the whole table.
                    oDataAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exExcption As Threading.ThreadAbortException
            Throw
        Catch exExcption As Exception
            Throw New ApplicationException( _
              "clsDbGrade.GetDataTable: Error retrieving data from table ""Grade"": " & _
              exExcption.Message, exExcption)
        End Try

    End Function
#End Region

    'Only column names, brackets, commas, periods and ASC/DESC may be used for sorting
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        ' For example "fldMinWeight DESC, [fldGradeCode]" passes, while text holding a semicolon,
        ' quote, parenthesis or hyphen throws ArgumentException.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The public methods call this inside their Try, so the ArgumentException reaches
            ' their callers wrapped in ApplicationException, with this message included in the
            ' text.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' A Nothing sort text skips the pattern test and goes straight to OrderByTerm. Every
        ' caller places whatever OrderByTerm returns directly after " ORDER BY ".
        Return OrderByTerm(strOrderBy)
    End Function
End Class
