' Reads rows of the TradePackage table over a SqlConnection supplied by the caller and returns
' them either as a typed clsDtTradePackage table or as a clsDsTradePackage dataset. Each function
' builds one SELECT of the same four columns and adds a WHERE clause, either from a single code
' value or from caller SqlParameter objects whose names also serve as column names. It may append
' an ORDER BY checked by SafeTradePackageOrderBy, then fills the result through a SqlDataAdapter.
' The Like variants compare string-valued parameters with LIKE instead of =. Nothing is kept
' between calls, and every failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbTradePackage

#Region "Database Call(s)"

#Region "Get DataTable"
 
        ''' <summary>
        ''' Filters on every supplied parameter, joined with AND. Each parameter's name without its
        ''' leading '@' must be a TradePackage column name, because it becomes the bracketed column
        ''' in the condition. Passing no parameters returns the whole table.
        ''' </summary>
        Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage


            ' A failed name check below is thrown inside this Try, so the general handler catches
            ' it and wraps it again: a parameter named 'fldTradePackageActive' reaches the caller
            ' as 'clsDbTradePackage.GetDataTable: Error retrieving data from table "TradePackage":
            ' Parameter name missing leading '@'. Parameter: fldTradePackageActive'.
            Try

                ' Collects one condition per parameter, in the order the parameters were passed.
                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                ' If a caller passes Nothing explicitly in place of the ParamArray, this loop
                ' throws a NullReferenceException, which ends up wrapped like any other error.
                For Each param In aspParams

                    ' The '@' prefix is required because the same name serves both as the SQL
                    ' placeholder and, once stripped, as the column name.
                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' Trim removes '@' from both ends, so '@fldTradePackageCode' yields
                    ' '[fldTradePackageCode] = @fldTradePackageCode'. Only the column part is
                    ' spliced into the SQL as text; the value itself travels only as a parameter.
                    aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)

                Next

                ' With two parameters, @fldTradePackageActive and @fldTradePackageButtonSet, the
                ' query becomes '... FROM [TradePackage] WHERE [fldTradePackageActive] =
                ' @fldTradePackageActive AND [fldTradePackageButtonSet] =
                ' @fldTradePackageButtonSet'. With none, the clause is skipped and every row is
                ' read.
                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    ' The timeout is in seconds. A query that runs longer fails with a
                    ' SqlException, which the Catch below wraps.
                    cmCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are added as they are, so each placeholder
                    ' written into the WHERE text finds its value here. SqlParameterCollection
                    ' throws an ArgumentException for an instance already held by another
                    ' command's collection, so each call needs fresh parameter objects.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller keeps
                        ' control of its lifetime.
                        daAdapter.Fill(dtResults)
                        ' Returning inside the Using blocks still disposes the adapter and the
                        ' command, but not the connection or the returned table.
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                ' A thread abort is rethrown unchanged rather than wrapped into the
                ' ApplicationException used for every other failure below.
                Throw

            Catch exp As Exception
                ' The original exception is kept as InnerException, and its message is appended so
                ' that the text alone shows the database error.
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Uses the same equality filter as the parameter-based GetDataTable and appends the
        ''' caller's sort text after the WHERE clause. The sort text is checked inside the Try, so
        ''' an invalid sort surfaces as a wrapped ApplicationException before any command is
        ''' created.
        ''' </summary>
        Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                ' ORDER BY must follow WHERE, so this append comes after the condition block. For
                ' strOrderBy 'fldTradePackageDescription DESC' with no parameters, the query ends
                ' '... FROM [TradePackage] ORDER BY ' followed by whatever SafeTradePackageOrderBy
                ' returns for that text.
                strwhere = strwhere & " ORDER BY " & SafeTradePackageOrderBy(strOrderBy)

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        daAdapter.Fill(dtResults)
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' The test looks at the runtime type of Value, not at the parameter's
                    ' SqlDbType. A Boolean or Integer value, Nothing, or DBNull takes the '='
                    ' branch even when the column holds text.
                    If TypeOf param.Value Is String Then
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & param.ParameterName)
                    Else
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)
                    End If

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        daAdapter.Fill(dtResults)
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Combines the LIKE filtering of GetDataTableLike with a checked ORDER BY. The sort check
        ''' runs only after every parameter has passed the '@' test.
        ''' </summary>
        Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    If TypeOf param.Value Is String Then
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & param.ParameterName)
                    Else
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)
                    End If

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                ' Wildcard values play no part in sorting; the order comes only from strOrderBy.
                strwhere = strwhere & " ORDER BY " & SafeTradePackageOrderBy(strOrderBy)

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        daAdapter.Fill(dtResults)
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Looks up rows by their code through a fixed, fully parameterised query, so no name
        ''' checks are needed.
        ''' </summary>
        Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String _
        ) As clsDtTradePackage


            Try
                ' The code value never enters the SQL text; only the placeholder does.
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' AddWithValue infers NVarChar from the String. Passing Nothing leaves the
                    ' parameter without a value, which SQL Server rejects as not supplied, and
                    ' that error comes back wrapped.
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        daAdapter.Fill(dtResults)
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Key lookup with a sort. The sort text is checked while the SQL string is built, so a bad
        ''' sort throws before the command exists.
        ''' </summary>
        Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String _
        ) As clsDtTradePackage


            Try
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode ORDER BY " & SafeTradePackageOrderBy(strOrderBy)
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dtResults As New clsDtTradePackage()
                        daAdapter.Fill(dtResults)
                        Return dtResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataTable: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

#End Region

#Region "Get DataSet"
        ''' <summary>
        ''' Reads the entire table, unfiltered and unsorted, into a new clsDsTradePackage.
        ''' </summary>
        Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection _
        ) As clsDsTradePackage


            Try
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        ' Rows go into the DataTable named 'TradePackage' inside the dataset. Fill
                        ' creates a table with that name if the dataset has none, so this name
                        ' decides where the rows land.
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Reads the whole table sorted by the checked strOrderBy. There is no WHERE clause, so
        ''' ORDER BY follows FROM directly.
        ''' </summary>
        Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
        ) As clsDsTradePackage


            Try
                ' strOrderBy is checked before concatenation. An exception from
                ' SafeTradePackageOrderBy is caught below and wrapped again with the GetDataSet
                ' prefix.
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] ORDER BY " & SafeTradePackageOrderBy(strOrderBy)
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' DataSet form of the parameter-filtered GetDataTable. Parameter names follow the same
        ''' rules and are joined with AND in the same way, but the rows go into the 'TradePackage'
        ''' table of a clsDsTradePackage.
        ''' </summary>
        Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    ' The parameter values are bound here. Their names match the placeholders
                    ' written above because the text was built from these same objects.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Equality filter plus a checked sort, returning a dataset. An empty parameter list leaves
        ''' only the ORDER BY after FROM.
        ''' </summary>
        Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                strwhere = strwhere & " ORDER BY " & SafeTradePackageOrderBy(strOrderBy)

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' DataSet counterpart of GetDataTableLike. String values become LIKE patterns, and every
        ''' other value is compared with '='.
        ''' </summary>
        Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' Mixed parameters combine. With @fldTradePackageDescription = 'Pump%' and
                    ' @fldTradePackageActive = True, the clause reads
                    ' '[fldTradePackageDescription] LIKE @fldTradePackageDescription AND
                    ' [fldTradePackageActive] = @fldTradePackageActive'.
                    If TypeOf param.Value Is String Then
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & param.ParameterName)
                    Else
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)
                    End If

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Pattern filter and checked sort combined, returning a dataset.
        ''' </summary>
        Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    If TypeOf param.Value Is String Then
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & param.ParameterName)
                    Else
                        aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)
                    End If

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                strwhere = strwhere & " ORDER BY " & SafeTradePackageOrderBy(strOrderBy)

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Key lookup returning a dataset. The SQL is identical to the key-based GetDataTable; only
        ''' the result container differs.
        ''' </summary>
        Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String _
        ) As clsDsTradePackage


            Try
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Key lookup with a checked sort, returning a dataset.
        ''' </summary>
        Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String _
        ) As clsDsTradePackage


            Try
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode ORDER BY " & SafeTradePackageOrderBy(strOrderBy)
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetDataSet: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

#End Region

        ''' <summary>
        ''' Reads by code into a dataset with the same query as the key-based GetDataSet. The result
        ''' holds no rows when the code is not found, so callers must check the row count rather
        ''' than assume a record.
        ''' </summary>
        Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, ByVal strfldTradePackageCode As String _
        ) As clsDsTradePackage


            Try
                Dim strSQL As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage] WHERE [fldTradePackageCode] = @fldTradePackageCode"
                Using cmCommand As New SqlCommand(strSQL, scConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddWithValue("@fldTradePackageCode", strfldTradePackageCode)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

        ''' <summary>
        ''' Record lookup by any number of equality parameters. With no parameters there is no WHERE
        ''' clause, and every row in the table is returned.
        ''' </summary>
        Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTradePackage


            Try

                Dim aszWhere As New List(Of String)
                Dim strwhere As String = "SELECT [fldTradePackageCode], [fldTradePackageDescription], [fldTradePackageButtonSet], [fldTradePackageActive] FROM [TradePackage]"
                Dim param As SqlParameter


                For Each param In aspParams

                    If param.ParameterName.StartsWith("@") = False Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                    End If
                    ' Only '=' is built here, so a string value containing '%' is compared
                    ' literally, unlike in the Like variants.
                    aszWhere.Add("[" & param.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & param.ParameterName)

                Next

                If aszWhere.Count > 0 Then
                    strwhere = strwhere & " WHERE " & Join(aszWhere.ToArray(), " AND ")
                End If

                Using cmCommand As New SqlCommand(strwhere, scConnection)

                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Dim dsResults As New clsDsTradePackage()
                        daAdapter.Fill(dsResults, "TradePackage")
                        Return dsResults

                    End Using
                End Using

            Catch exp As ThreadAbortException
                Throw

            Catch exp As Exception
                Throw New System.ApplicationException("clsDbTradePackage.GetRecord: Error retrieving data from table ""TradePackage"": " & exp.Message, exp)

            End Try
        End Function

#End Region

        ''' <summary>
        ''' ORDER BY cannot take a parameter, so the caller's sort text is spliced into the SQL and
        ''' is checked first. Only column names, each with an optional ASC or DESC, pass.
        ''' "[fldTradePackageDescription] DESC, fldTradePackageCode" is accepted; quotes,
        ''' semicolons, hyphens and parentheses make it throw. Nothing or an empty string leaves the
        ''' rows unsorted.
        ''' </summary>
        Private Shared Function SafeTradePackageOrderBy(ByVal strOrderBy As String) As String
            ' Null or empty text skips the pattern test. Any other text must match
            ' SortListOrBlankPattern, and the ApplicationException thrown here is caught by the
            ' calling method and wrapped again with that method's message prefix.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Both checked text and null or empty input go through OrderByTerm, and its result is
            ' what the callers place after ' ORDER BY '.
            Return OrderByTerm(strOrderBy)
        End Function

    End Class
