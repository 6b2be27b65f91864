' Reads rows of the Producer table into the typed containers clsDtProducer and clsDsProducer over
' a SqlConnection the caller supplies. Each method builds one SELECT over the same fixed column
' list. It may add a WHERE clause built from parameter names or a fixed ID test, and may append an
' ORDER BY that has passed SafeOrderBy; a SqlDataAdapter then fills a fresh container. Sort text
' is the only caller text spliced into the SQL, so SafeOrderBy sits on every path that sorts,
' while filter values travel as SQL parameters. Failures surface as ApplicationException wrapping
' the original error, except ThreadAbortException, which is rethrown as itself.
Option Strict On
Option Explicit On

Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProducer
#Region "  GetDataTable "
    ''' <summary>
    ''' Returns every Producer row sorted by strOrderBy. A null or empty sort string gives no
    ''' particular order, because SafeOrderBy substitutes a constant expression. A string such as
    ''' "fldProducerName DESC, fldProducerCode" is appended verbatim after validation, so it must
    ''' name real columns or the fill fails.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtProducer
        Try
            ' The sort text is validated while the statement is built, inside the Try, so an
            ' invalid sort raises ArgumentException, which the general Catch below rewraps as
            ' ApplicationException.
            Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                   "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] " & _
                   "ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                ' Thirty seconds bounds how long the server may run the query before Fill throws a
                ' timeout SqlException, which is then wrapped like any other failure.
                dbCmd.CommandTimeout = 30

                Using daData As New SqlDataAdapter(dbCmd)
                    ' A new container per call means the result never mixes with rows from an
                    ' earlier read.
                    Dim dtData As New clsDtProducer()

                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that was already open stays open, so one open connection can
                    ' serve several reads.
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            ' Caught ahead of the general handler so an aborting thread keeps its own exception
            ' type instead of becoming an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still reach the
            ' SqlException or validation error; only the message gains a prefix.
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProducer
        Dim strSqlWhere As String
        ' The column list is repeated verbatim in every method, so adding or renaming a column
        ' means editing each copy.
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            ' The loop only builds text; parameter values are never read here and reach the server
            ' solely through the command's parameter collection.
            For Each spParam As SqlParameter In aspParams
                ' Names are checked before any SQL is built, because a name without the at sign
                ' would leave a placeholder the server cannot bind. The exception thrown here is
                ' itself caught by the Catch below and rewrapped.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips at signs from both ends to form the bracketed column name, while the
                ' untouched name serves as the placeholder, keeping each column paired with its
                ' own parameter.
                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray the list stays empty and no WHERE keyword is added, so the
            ' statement reads all rows instead of ending in a bare WHERE.
            If alWhereClauses.Count > 0 Then
                ' Clauses are combined only with AND, so a row is returned only when every
                ' supplied condition holds.
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                ' AddRange attaches the caller's own SqlParameter objects. ADO.NET lets a
                ' parameter belong to only one collection at a time, so a parameter already held
                ' by another command's collection is rejected here.
                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    ' Fill matches result columns to the table's columns by name before adding
                    ' rows.
                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filter as the ParamArray GetDataTable, followed by ORDER BY. With no
    ''' parameters, a call such as GetDataTableSort("fldProducerName", conn) resolves to the
    ''' two-argument overload, because VB prefers a candidate that needs no ParamArray expansion.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the optional filter; an
            ' empty sort becomes ORDER BY (SELECT NULL).
            strSqlSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                ' The parameters are added after the text is final; their names must match the
                ' placeholders written into the WHERE clause above.
                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice rests on the runtime type of Value, not on the parameter's SqlDbType,
                ' so a string value always yields LIKE. DBNull goes to the equality branch, and =
                ' compared with NULL matches no row under standard SQL NULL rules.
                If TypeOf spParam.Value Is String Then
                    ' Without wildcards, LIKE requires the whole column value to match the
                    ' pattern, much as equality does; the characters %, _ and [ in the value are
                    ' read as pattern syntax.
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' An empty parameter list again leaves the statement unfiltered.
            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter with a validated ORDER BY; the filter text is finished before the
    ''' sort is appended, so the clauses come out in the order SQL requires.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each parameter is judged on its own, so one call can mix pattern and exact
                ' conditions, for example a name pattern together with an active flag.
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If
            ' SafeOrderBy runs before any command is created, so a rejected sort string causes no
            ' database work at all.
            strSqlSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in the other methods.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows whose fldProducerID equals lngfldProducerID, and returns an empty table
    ''' rather than an error when none match. AddWithValue infers the SQL type from the Long
    ''' argument. Because that argument is a Long, VB picks this overload over the ParamArray one
    ''' for a call such as GetDataTable(conn, 42).
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Long) As clsDtProducer
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

        Try
            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                ' Add parameters
                dbCmd.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                ' The key is the command's only parameter, and the statement carries no
                ' caller-built text.
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same ID lookup with ORDER BY appended. Since the WHERE pins one key value, the sort only
    ''' orders rows sharing that ID, yet the sort string is still validated and can still make the
    ''' call fail.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldProducerID As Long) As clsDtProducer
        Try
            Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                   "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                ' Add parameters
                dbCmd.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)

                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dtData As New clsDtProducer()

                    daData.Fill(dtData)
                    Return dtData
                End Using
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataTable: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "  GetDataSet "
    ''' <summary>
    ''' Returns the whole Producer table inside a clsDsProducer instead of a bare table, for callers
    ''' that need the dataset type.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsProducer
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    ' Passing "Producer" as the source table name makes the adapter put the rows
                    ' in the dataset table of that name, creating it if the dataset has none, so
                    ' callers find the data under Tables("Producer").
                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Dataset methods prefix their errors with GetDataSet, so the message shows which
            ' container was being filled but not which overload failed.
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of the two-argument GetDataTableSort: all rows, a validated sort, and
    ''' the result under the Producer table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsProducer
        Try
            Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                   "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] " & _
                   "ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of the ParamArray equality filter: each parameter name minus its at sign
    ''' names a column, and the conditions are joined with AND.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If

            ' The statement is complete here; the command only carries it and the caller's
            ' parameters to the server.
            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    ' Rows from this call are the only content of the new dataset's Producer
                    ' table, since the dataset was created empty just above.
                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter plus validated sort, returned as a dataset; omitting every parameter gives
    ''' all rows in the requested order.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If
            ' Appended last, after the optional WHERE, for the same clause-order reason as in the
            ' table methods.
            strSqlSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTableLike: string values compared with LIKE, other values with
    ''' equality.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' As in the table version, only a String value selects LIKE; DBNull and every
                ' non-string type fall through to equality.
                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset form of the LIKE filter with a sort; the parameter-name check, clause building, sort
    ''' validation and fill follow the same order as GetDataTableLikeSort.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProducer
        Dim strSqlWhere As String
        Dim strSqlSelect As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
               "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

        Try
            Dim alWhereClauses As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alWhereClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If alWhereClauses.Count > 0 Then
                strSqlWhere = Join(alWhereClauses.ToArray(), " AND ")
                strSqlSelect &= " WHERE " & strSqlWhere
            End If
            ' An invalid sort string throws here, inside the Try, so it reaches the caller as an
            ' ApplicationException with the GetDataSet prefix.
            strSqlSelect &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using dbCmd As New SqlCommand(strSqlSelect, scConnection)
                dbCmd.CommandTimeout = 30

                dbCmd.Parameters.AddRange(aspParams)
                Using daData As New SqlDataAdapter(dbCmd)
                    Dim dsData As New clsDsProducer()

                    daData.Fill(dsData, "Producer")
                    Return dsData
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The ArgumentException from SafeOrderBy and the missing-at-sign exception both end up
            ' as InnerException of this wrapper.
            Throw New ApplicationException("clsDbProducer.GetDataSet: Error retrieving data from table ""Producer"": " & ex.Message, ex)
        End Try
    End Function

#End Region

    ' Accepts only column names, optionally qualified and followed by ASC or DESC, separated by commas
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Every caller appends ORDER BY unconditionally, so an empty sort still needs an
        ' expression after the keyword; (SELECT NULL) is a constant that SQL Server accepts there
        ' and leaves row order unspecified.
        If String.IsNullOrEmpty(strOrderBy) Then
            Return "(SELECT NULL)"
        End If

        ' Splitting on commas checks each sort key separately. A trailing comma produces an empty
        ' item that fails the pattern, and a comma inside a bracketed name splits it into two
        ' pieces, which are rejected.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item must be one bracketed name without a closing bracket inside, or a plain
            ' identifier starting with a letter or underscore, optionally joined to more such
            ' parts by dots. It may end with ASC or DESC in any case, with spaces allowed around
            ' it. For example, " dbo.[Producer].fldProducerName desc " passes, while
            ' "LEN(fldProducerName)", "1 DESC" or a whitespace-only string fail.
            If Not Regex.IsMatch(strItem, "^\s*(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\s*\.\s*(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' Once every item has matched, the original text is returned unchanged, spacing included,
        ' so exactly what the caller passed reaches the SQL.
        Return strOrderBy
    End Function

End Class
