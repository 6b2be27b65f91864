Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbPosProductMenu


#Region " Public Methods "

    ''' <summary>
    '''   Gets a disconnected data set containing data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSet() to retrieve a data set containing all data from the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters..
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any connection is opened, so a badly named parameter
                ' fails without a round trip. The '@' serves both as the placeholder in the SQL
                ' text and as the name SqlClient binds the value to.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                ' The parameter name doubles as the column name. Trim strips every '@' from both
                ' ends, so "@ProductMenuPage" yields "[ProductMenuPage] = @ProductMenuPage". A
                ' name that is not a column of PosProductMenu makes SQL Server reject the
                ' statement, and that failure reaches the caller as the ApplicationException
                ' below.
                astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Each call opens its own connection from the global connection string and
                ' releases it before returning. The returned data set therefore stays usable with
                ' no connection held.
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    ' This is 30 seconds for the whole query. When it runs out, the SqlException
                    ' is wrapped like any other failure.
                    scmSqlCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects join this command's collection.
                    ' ADO.NET lets a SqlParameter belong to only one collection at a time, so each
                    ' call needs instances that have not been added to another command.
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSet = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSet, "PosProductMenu")
                    End Using
                End Using
                ' This line runs only when Fill succeeds. The Using block closes the connection on
                ' every path, including a failing Fill.
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' This is rethrown as is, so a thread being aborted keeps its ThreadAbortException
            ' instead of having it wrapped in the ApplicationException below.
            Throw
        Catch exAny As Exception
            ' Every other failure is wrapped with the original kept as InnerException, so callers
            ' need to catch only ApplicationException. This includes naming errors, connection
            ' errors, timeouts and unknown columns.
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing data in sort order retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSetSort() to retrieve a data set in sort order containing all data from the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        ' This builds the same filtered query as GetDataSet, with the caller's sort text appended
        ' after the WHERE clause.
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters..
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Add the sorting.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSetSort = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSetSort, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing all data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSetLike() to retrieve a data set containing data from the table "PosProductMenu" in the database like the parameters supplied. </remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters..
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                ' Only string values become LIKE comparisons, so the caller supplies the
                ' wildcards. A Value of "Cof%" matches "Coffee", while "Coffee" without wildcards
                ' matches only that text. The test looks at Value when the SQL is built, not at
                ' SqlDbType.
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every non-string value, DBNull included, is compared with "=". Under SQL
                    ' Server's default ANSI_NULLS setting, "= NULL" is never true, so a DBNull
                    ' parameter matches no rows.
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSetLike = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSetLike, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set in sort order containing all data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSetLikeSort() to retrieve a data set containing data from the table "PosProductMenu" in the database like the parameters in sort order supplied. </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        ' This combines the LIKE filtering of GetDataSetLike with the raw sort text of
        ' GetDataSetSort. Both sets of rules apply here.
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters..
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A pattern of "%" matches every non-null string in that column, so it filters
                    ' out only rows where the column is NULL.
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Add the sorting.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSetLikeSort = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSetLikeSort, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <param name="guidProductMenuGuid"> A Guid containing the ProductMenuGuid value used to select the data. </param>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSet() to retrieve a data set containing the specified row of data in the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataSet(ByVal guidProductMenuGuid As Guid) As clsDsPosProductMenu
        Try
            Dim strSql As String
            ' Build the SQL SELECT statement.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]" & _
                  " WHERE [ProductMenuGuid] = @ProductMenuGuid"
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    ' AddWithValue infers the type UniqueIdentifier from the Guid. An unknown Guid
                    ' gives an empty table rather than Nothing or an error.
                    scmSqlCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSet = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSet, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing data in sort order retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <param name="guidProductMenuGuid"> A Guid containing the ProductMenuGuid value used to select the data. </param>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataSetSort() to retrieve a data set in sort order containing the specified row of data in the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidProductMenuGuid As Guid) As clsDsPosProductMenu
        Try
            ' The sort text follows the WHERE clause as raw text, under the same rules as the
            ' parameter overload of GetDataSetSort.
            Dim strSql As String
            ' Build the SQL SELECT statement.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]" & _
                  " WHERE [ProductMenuGuid] = @ProductMenuGuid" & _
                  " ORDER BY " & OrderByTerm(strOrderBy)
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetDataSetSort = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetDataSetSort, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <param name="guidProductMenuGuid"> A Guid containing the ProductMenuGuid value used to select the data. </param>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetRecord() to retrieve a data set containing the specified row of data in the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetRecord(ByVal guidProductMenuGuid As Guid) As clsDsPosProductMenu
        Try
            Dim strSql As String
            ' Build the SQL SELECT statement.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]" & _
                  " WHERE [ProductMenuGuid] = @ProductMenuGuid"
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    ' This runs the same query as GetDataSet(Guid). The result is still a data
                    ' set, empty when no row has this Guid.
                    scmSqlCommand.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetRecord = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetRecord, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetRecord() to retrieve a data set containing all data from the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        ' Despite the name, this returns a data set that may hold any number of rows, exactly as
        ' GetDataSet with the same parameters would.
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters..
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetRecord = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetRecord, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a disconnected data set containing all data retrieved from the table "PosProductMenu" in the database.
    ''' </summary>
    ''' <returns> clsDsPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetRecordLike() to retrieve a data set containing data from the table "PosProductMenu" in the database like the parameters supplied. </remarks>
    Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu
        ' This follows the LIKE rules of GetDataSetLike. The result is a data set with every
        ' matching row, not a single record.
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Connect to the database.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' Create a command object.
                Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                    scmSqlCommand.CommandTimeout = 30
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' Create a data adapter.
                    Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                        ' Create a strongly typed DataSet.
                        GetRecordLike = New clsDsPosProductMenu
                        ' Retrieve the rows from the database and populate the dataSet
                        sdaSqlDataAdapter.Fill(GetRecordLike, "PosProductMenu")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetRecord: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a data row of data retrieved from the table "PosProductMenu" in the database via the caller's connection.
    ''' </summary>
    ''' <param name="scConnection"> A SqlConnection object containing the connection to database. </param>
    ''' <returns> clsDbPosProductMenu.clsDrPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataRow() to retrieve a data row containing all values from the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection) As clsDbPosProductMenu.clsDrPosProductMenu
        ' This stays Nothing when the table has no rows, so callers must test for Nothing. A
        ' failing query throws instead.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            ' Build the SQL SELECT statement.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Create a command object.
            Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                ' The caller owns scConnection, and it is neither opened nor disposed here. Fill
                ' opens a closed connection and closes it again, and it leaves an already open one
                ' open.
                scmSqlCommand.CommandTimeout = 30
                ' Create a data adapter.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' Create a strongly typed DataTable.
                    Using dtPosProductMenu As New clsDbPosProductMenu.clsDtPosProductMenu
                        ' Retrieve the rows from the database and populate the DataTable
                        sdaSqlDataAdapter.Fill(dtPosProductMenu)
                        ' Return the DataRow.
                        If dtPosProductMenu.Rows.Count > 0 Then
                            ' There is no WHERE or ORDER BY, so which row comes first is up to the
                            ' server, and repeated calls are not bound to return the same row.
                            GetDataRow = dtPosProductMenu.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a specific row of data retrieved from the table "PosProductMenu" in the database via the caller's connection.
    ''' </summary>
    ''' <param name="scConnection"> A SqlConnection object containing the connection to database. </param>
    ''' <returns> clsDbPosProductMenu.clsDrPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataRow() to retrieve a specific data row in the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataRow(scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosProductMenu.clsDrPosProductMenu
        ' This stays Nothing when no row matches the parameters.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Create a command object.
            Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                scmSqlCommand.CommandTimeout = 30
                ' The same naming and reuse rules apply as in GetDataSet. Here the caller's
                ' connection is used, and it is left in the state it was passed in.
                scmSqlCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' Create a strongly typed DataTable.
                    Using dtPosProductMenu As New clsDbPosProductMenu.clsDtPosProductMenu
                        ' Retrieve the rows from the database and populate the DataTable
                        sdaSqlDataAdapter.Fill(dtPosProductMenu)
                        ' Return the DataRow.
                        If dtPosProductMenu.Rows.Count > 0 Then
                            ' Only the first matching row is returned. Any further matches are
                            ' read into the table but dropped, and without ORDER BY, which match
                            ' comes first is up to the server.
                            GetDataRow = dtPosProductMenu.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

    ''' <summary>
    '''   Gets a specific row of data retrieved from the table "PosProductMenu" in the database via the caller's connection.
    ''' </summary>
    ''' <param name="scConnection"> A SqlConnection object containing the connection to database. </param>
    ''' <returns> clsDbPosProductMenu.clsDrPosProductMenu </returns>
    ''' <remarks> Call clsDbPosProductMenu.GetDataRowLike() to retrieve a specific data row in the table "PosProductMenu" in the database. </remarks>
    Friend Shared Overloads Function GetDataRowLike(scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbPosProductMenu.clsDrPosProductMenu
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim astrParams As New List(Of String)
            ' Build the SQL SELECT statement with parameters.
            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos]," & _
                  " [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage]," & _
                  " [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment]," & _
                  " [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" & _
                  " FROM [PosProductMenu]"
            ' Check for parameters.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'." & " Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' The LIKE rules of GetDataSetLike apply, and only the first matching row is
                    ' returned. A broad pattern such as "%" returns an arbitrary row from all
                    ' matches.
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the parameters.
            If astrParams.Count > 0 Then strSql &= " WHERE " & Join(astrParams.ToArray, " AND ")
            ' Create a command object.
            Using scmSqlCommand As New SqlCommand(strSql, scConnection)
                scmSqlCommand.CommandTimeout = 30
                ' The caller's parameters are bound to this command. They must not already belong
                ' to another command's collection.
                scmSqlCommand.Parameters.AddRange(aspParams)
                ' Create a data adapter.
                Using sdaSqlDataAdapter As New SqlDataAdapter(scmSqlCommand)
                    ' Create a strongly typed DataTable.
                    Using dtPosProductMenu As New clsDbPosProductMenu.clsDtPosProductMenu
                        ' Retrieve the rows from the database and populate the DataTable
                        sdaSqlDataAdapter.Fill(dtPosProductMenu)
                        ' Return the DataRow.
                        If dtPosProductMenu.Rows.Count > 0 Then
                            ' This is Nothing unless at least one row matched.
                            GetDataRowLike = dtPosProductMenu.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & exAny.Message, exAny)
        End Try
    End Function

#End Region

End Class
