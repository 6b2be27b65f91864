Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCookType

#Region "GetDataSet UltimateSortCriteria"

    ''' <summary>
    ''' Get the data set from a sort order. 
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER clause Ex. "fieldname ASC, field2 ASC"</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
               ByVal ParamArray aspParams As SqlParameter()) _
               As clsDsCookType
        ' strOrderBy is added after the WHERE exactly as given. SQL needs ORDER BY after WHERE, so
        ' that order must stay.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
               "SELECT" _
               & " [fldCookTypeCode]," _
               & " [fldCookTypeDescription]," _
               & " [fldCookTypeActive]" _
               & " FROM [CookType]"

            ' Create WHERE array
            Dim asLike As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                ' The parameter name doubles as the column name. Trim drops '@' from both ends and
                ' the rest goes inside brackets, so "@fldCookTypeActive" filters
                ' [fldCookTypeActive]. A name that is not a column of CookType fails when the
                ' command runs. This throw is inside the Try, so the caller gets it wrapped in a
                ' second ApplicationException.
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    ' A String value always selects LIKE, even with no wildcard in it, so the
                    ' caller adds any % or _ itself. Example: "@fldCookTypeDescription" with value
                    ' "Steam%" becomes "[fldCookTypeDescription] LIKE @fldCookTypeDescription".
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
                Else
                    ' Every value that is not a String gets "=", DBNull included; with default
                    ' ANSI_NULLS an "= NULL" test matches no rows.
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to SELECT statement
            If asLike.Count > 0 Then
                ' AND joins the conditions, so a row must meet all of them. With no parameters
                ' there is no WHERE and every row comes back. Example: "@fldCookTypeDescription" =
                ' "Steam%" plus "@fldCookTypeActive" = True gives "[fldCookTypeDescription] LIKE
                ' @fldCookTypeDescription AND [fldCookTypeActive] = @fldCookTypeActive".
                strSelect &= " WHERE " & Join(asLike.ToArray, " AND ")
            End If

            ' Append ORDER BY clause to SELECT statement
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    ' When the query runs past 30 seconds Fill throws a SqlException, which the
                    ' catch below wraps.
                    cmSelect.CommandTimeout = 30 ' seconds
                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' SqlParameter already held by another command's collection makes AddRange
                    ' throw ArgumentException, so pass fresh instances on every call.
                    cmSelect.Parameters.AddRange(aspParams)
                    ' Create and configure a DataApdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetDataSetLikeSort = New clsDsCookType
                        ' Rows are loaded into the dataset table named "CookType", and Fill
                        ' creates it if the dataset has none. No match gives zero rows, not
                        ' Nothing.
                        daSelect.Fill(GetDataSetLikeSort, "CookType")
                    End Using
                End Using
                ' Using disposes the connection when Fill throws as well, so this Close is reached
                ' only on success.
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so an aborting thread is not reported as
            ' a data error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the table name, with the original exception kept
            ' as InnerException. That covers connect, timeout, SQL and cast errors.
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet  1 fld SortCriteria"

    ''' <summary>
    '''   Get the data set from select criteria
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal strfldCookTypeCode As String) _
        As clsDsCookType
        ' Exact match on one code. The value is compared with "=", so % or _ in it is taken as a
        ' literal character.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]" _
                & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    cmSelect.CommandTimeout = 30 ' seconds
                    ' AddWithValue takes its SQL type from the .NET type, so a String is sent as
                    ' NVarChar.
                    cmSelect.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                    ' Create and configure a DataApdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetDataSet = New clsDsCookType
                        ' The result is never Nothing. An unknown code gives a dataset with no
                        ' CookType rows.
                        daSelect.Fill(GetDataSet, "CookType")
                    End Using
                End Using
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get the data set from a sort order and select criteria
    ''' </summary>
    ''' <param name="strOrderBy">The SQL ORDER clause Ex. "field1 ASC, field2 ASC"</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldCookTypeCode As String) _
         As clsDsCookType
        ' One code matched with "=", then sorted by the caller's clause, which is added to the SQL
        ' as given. An empty strOrderBy leaves the rows unsorted.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
              "SELECT" _
              & " [fldCookTypeCode]," _
              & " [fldCookTypeDescription]," _
              & " [fldCookTypeActive]" _
              & " FROM [CookType]" _
              & " WHERE [fldCookTypeCode] = @fldCookTypeCode" _
              & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    cmSelect.CommandTimeout = 30 ' seconds
                    cmSelect.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                    ' Create and configure a DataApdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetDataSetSort = New clsDsCookType
                        daSelect.Fill(GetDataSetSort, "CookType")
                    End Using
                End Using
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataSet: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord Dataset With 1 fld SC"

    ''' <summary>
    '''   Get the data set based on the WHERE criteria
    ''' </summary>
    ''' <returns>Return new filled instance of DTCookType class</returns>
    Friend Shared Function GetRecord(ByVal strfldCookTypeCode As String) _
        As clsDsCookType
        ' Same query and result as GetDataSet for one code. Only the error text differs.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]" _
                & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    cmSelect.CommandTimeout = 30 ' seconds
                    cmSelect.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                    ' Create and configure a DataAdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetRecord = New clsDsCookType
                        daSelect.Fill(GetRecord, "CookType")
                    End Using
                End Using
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord DataSet = With Params "

    ''' <summary>
    '''   Get the data set based on the WHERE criteria
    ''' </summary>
    ''' <param name="aspParams">parameters array</param>
    ''' <returns>Return new filled instance of DTCookType class</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) _
        As clsDsCookType
        ' Equality only, String values too, so a wildcard in a String is matched as a literal.
        ' Parameter names follow the same '@' and column rules as in GetDataSetLikeSort, and no
        ' parameters returns the whole table.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asEquals As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                ' Each condition is "[column] = @column". Several parameters are joined with AND
                ' below.
                asEquals.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
            Next

            ' Append WHERE clause to SELECT statement
            If asEquals.Count > 0 Then
                strSelect &= " WHERE " & Join(asEquals.ToArray, " AND ")
            End If

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    cmSelect.CommandTimeout = 30 ' seconds
                    ' These parameters must not already belong to another command's collection.
                    cmSelect.Parameters.AddRange(aspParams)
                    ' Create and configure a DataAdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetRecord = New clsDsCookType
                        daSelect.Fill(GetRecord, "CookType")
                    End Using
                End Using
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get the data set based on the WHERE criteria
    ''' </summary>
    ''' <param name="aspParams">parameters array</param>
    ''' <returns>Return new filled instance of DTCookType class</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) _
        As clsDsCookType
        ' LIKE for String values, "=" for every other type, joined with AND. No parameters returns
        ' the whole table.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asLike As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
                Else
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to SELECT statement
            If asLike.Count > 0 Then
                strSelect &= " WHERE " & Join(asLike.ToArray, " AND ")
            End If

            ' Create and Open a Connection
            Using cnSelect As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSelect.Open()
                ' Create and configure a Command
                Using cmSelect As New SqlCommand(strSelect, cnSelect)
                    cmSelect.CommandTimeout = 30 ' seconds
                    cmSelect.Parameters.AddRange(aspParams)
                    ' Create and configure a DataAdapter
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' Fill the DataTable
                        GetRecordLike = New clsDsCookType
                        daSelect.Fill(GetRecordLike, "CookType")
                    End Using
                End Using
                cnSelect.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetRecord: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataRow Select Criteria No Params Pass SConnection"
    ''' <summary>
    '''   Get the first row from CookType
    ''' </summary>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrCookType
        ' Nothing is the result when no row exists, so callers must test for Nothing before using
        ' the row.
        GetDataRow = Nothing
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"


            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds

                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    Using dtCookType As New clsDtCookType
                        ' Fill neither opens nor closes scConnection for good. A closed connection
                        ' is opened for the Fill and closed again after it, and an open one is
                        ' left open. The caller owns the connection.
                        daSelect.Fill(dtCookType)
                        If dtCookType.Rows.Count > 0 Then
                            ' Only the first row is returned even when several match. With no
                            ' ORDER BY, SQL Server gives no set order, so which row comes first
                            ' can change between calls.
                            GetDataRow = CType(dtCookType.Rows(0), clsDrCookType)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataRow with Params"
    ''' <summary>
    '''   Get 0..n rows from CookType based on select criteria parameters using "=" criteria ONLY
    ''' </summary>
    ''' <param name="aspParams">parameters used to determine which record(s) to retrieve</param>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrCookType
        ' Conditions use "=" only. With several matching rows just the first is returned, in no
        ' set order, and Nothing means no match.
        GetDataRow = Nothing
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asEquals As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                asEquals.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
            Next

            ' Append WHERE clause to SELECT statement
            If asEquals.Count > 0 Then
                strSelect &= " WHERE " & Join(asEquals.ToArray, " AND ")
            End If

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' Parameters attached here cannot be added to another command while this one still
                ' holds them.
                cmSelect.Parameters.AddRange(aspParams)

                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    Using dtCookType As New clsDtCookType
                        daSelect.Fill(dtCookType)
                        If dtCookType.Rows.Count > 0 Then
                            GetDataRow = CType(dtCookType.Rows(0), clsDrCookType)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get 0..n rows from CookType based on select criteria parameters using "LIKE" OR "=" criteria based on the type of parameter passed in. A string parameter value will prompt for "LIKE", other types will prompt for "="
    ''' </summary>
    ''' <param name="aspParams">parameters used to determine which record(s) to retrieve</param>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrCookType
        ' String values use LIKE, so a pattern can match many rows. Only the first one is
        ' returned, in no set order, and Nothing means no match.
        GetDataRowLike = Nothing
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asLike As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
                Else
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to SELECT statement
            If asLike.Count > 0 Then
                strSelect &= " WHERE " & Join(asLike.ToArray, " AND ")
            End If

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' Parameters attached here cannot be added to another command while this one still
                ' holds them.
                cmSelect.Parameters.AddRange(aspParams)
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    Using dtCookType As New clsDtCookType
                        daSelect.Fill(dtCookType)
                        If dtCookType.Rows.Count > 0 Then
                            GetDataRowLike = CType(dtCookType.Rows(0), clsDrCookType)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataRow with field value passed as Param"
    ''' <summary>
    '''   Retrieve a single CookType record from the database based on the value of fldCookTypeCode
    ''' </summary>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal strfldCookTypeCode As String) _
        As clsDrCookType
        ' Exact match on one code on the caller's connection. Nothing means the code was not
        ' found.
        GetDataRow = Nothing
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]" _
                & " WHERE [fldCookTypeCode] = @fldCookTypeCode"

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' The code is compared with "=", so wildcard characters in it are literal.
                cmSelect.Parameters.AddWithValue("@fldCookTypeCode", strfldCookTypeCode)
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    Using dtCookType As New clsDtCookType
                        daSelect.Fill(dtCookType)
                        If dtCookType.Rows.Count > 0 Then
                            GetDataRow = CType(dtCookType.Rows(0), clsDrCookType)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataRow: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "GetDataTable All No Params Pass SConnection"

    ''' <summary>
    '''   Get 0..n rows from CookType
    ''' </summary>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
         As clsDtCookType
        ' Every row comes back in no set order. The caller's connection is left open or closed as
        ' it was passed in.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTable = New clsDtCookType
                    ' With no rows the result is an empty table, never Nothing.
                    daSelect.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataTable with Params"

    ''' <summary>
    '''   Get 0..n rows from CookType ordered using the index specified
    ''' </summary>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) _
         As clsDtCookType
        ' strOrderBy is added to the SQL as given and must name columns of CookType. An empty
        ' string leaves the rows unsorted.
        Try
            ' Build SELECT statement
            Dim strSelect As String = "SELECT" _
                     & " [fldCookTypeCode]," _
                     & " [fldCookTypeDescription]," _
                     & " [fldCookTypeActive]" _
                     & " FROM [CookType]" _
                     & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTableSort = New clsDtCookType
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get 0..n rows from CookType based on select criteria parameters using "=" criteria ONLY
    ''' </summary>
    ''' <param name="aspParams">parameters used to determine which record(s) to retrieve</param>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
         As clsDtCookType
        ' Equality only, String values included. No parameters gives every row with no WHERE.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asEquals As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                asEquals.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
            Next

            ' Append WHERE clause to SELECT statement
            If asEquals.Count > 0 Then
                strSelect &= " WHERE " & Join(asEquals.ToArray, " AND ")
            End If

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' A SqlParameter already held by another collection makes AddRange throw
                ' ArgumentException.
                cmSelect.Parameters.AddRange(aspParams)
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTable = New clsDtCookType
                    daSelect.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get 0..n rows from CookType based on select criteria parameters using "=" criteria ONLY ordered using the index specified
    ''' </summary>
    ''' <param name="strOrderBy">the ORDER BY clause "CustomerCode ASC, Description DESC"</param>
    ''' <param name="aspParams">parameters used to determine which record(s) to retrieve</param>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
         As clsDtCookType
        ' Equality filter first, then the caller's ORDER BY. SQL needs this order, and strOrderBy
        ' is added as given.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asEquals As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                asEquals.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
            Next

            ' Append WHERE clause to SELECT statement
            If asEquals.Count > 0 Then
                strSelect &= " WHERE " & Join(asEquals.ToArray, " AND ")
            End If

            ' Append ORDER BY clause to SELECT statement
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' These parameters must be fresh instances, not ones held by another command.
                cmSelect.Parameters.AddRange(aspParams)
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTableSort = New clsDtCookType
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Get 0..n rows from CookType based on select criteria parameters using "LIKE" OR "=" criteria based on the type of parameter passed in. A string parameter value will prompt for "LIKE", other types will prompt for "="
    ''' </summary>
    ''' <param name="aspParams">parameters used to determine which record(s) to retrieve</param>
    ''' <returns>Return new instance of DTCookType class filled from database table</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
        As clsDtCookType
        ' String values use LIKE and other types use "=", joined with AND. Rows come back in no
        ' set order.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                 "SELECT" _
                 & " [fldCookTypeCode]," _
                 & " [fldCookTypeDescription]," _
                 & " [fldCookTypeActive]" _
                 & " FROM [CookType]"

            ' Create WHERE array
            Dim asLike As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
                Else
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to SELECT statement
            If asLike.Count > 0 Then
                strSelect &= " WHERE " & Join(asLike.ToArray, " AND ")
            End If

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' A SqlParameter already held by another collection makes AddRange throw
                ' ArgumentException.
                cmSelect.Parameters.AddRange(aspParams)
                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTableLike = New clsDtCookType
                    daSelect.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves ordered set of records based on a SQL Where with a leading "LIKE"
    ''' </summary>
    ''' <param name="strOrderBy">fields to sort on</param>
    ''' <param name="aspParams">conditions passed in to filter the return dataset</param>
    ''' <returns>Ordered collection of records for the fields queried</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) _
         As clsDtCookType
        ' Same LIKE and "=" rules as GetDataTableLike, with strOrderBy added after the WHERE as
        ' given. An empty strOrderBy leaves the rows unsorted.
        Try
            ' Build SELECT statement
            Dim strSelect As String = _
                "SELECT" _
                & " [fldCookTypeCode]," _
                & " [fldCookTypeDescription]," _
                & " [fldCookTypeActive]" _
                & " FROM [CookType]"

            ' Create WHERE array
            Dim asLike As New List(Of String)
            For Each pmParam As SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pmParam.ParameterName)
                Else
                    asLike.Add("[" & pmParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pmParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to SELECT statement
            If asLike.Count > 0 Then
                strSelect &= " WHERE " & Join(asLike.ToArray, " AND ")
            End If

            ' Append ORDER BY clause to SELECT statement
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create and configure a Command
            Using cmSelect As New SqlCommand(strSelect, scConnection)
                cmSelect.CommandTimeout = 30 ' seconds
                ' These parameters must be fresh instances, not ones held by another command.
                cmSelect.Parameters.AddRange(aspParams)

                ' Create and configure a DataApdapter
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Create and fill the DataTable
                    GetDataTableLikeSort = New clsDtCookType
                    daSelect.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbCookType.GetDataTable: Error retrieving data from table ""CookType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
