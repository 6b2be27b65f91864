Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSupplier

#Region "Select"

    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataTable with the values. Returns the new DataTable.
    ''' </summary>
    ''' <return>clsDtSupplier</return>

    Friend Shared Function GetDataTable(ByVal strfldSupplierCode As String) As clsDtSupplier

        ' This is assigned only inside the Try. Every failure path throws, so the Return is
        ' reached only after the table has been created and filled.
        Dim mlDataTable As clsDtSupplier

        ' A Nothing supplier code leaves the parameter without a value, and SqlClient then fails
        ' the query as a missing parameter. That error comes back wrapped in the
        ' ApplicationException below.
        Try

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter to Sql Command
                    cmdPcs.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataTable (clsDtSupplier declared in clsDbSupplier)
                        mlDataTable = New clsDtSupplier

                        ' Fill the DataTable with the records from the Database
                        daPcs.Fill(mlDataTable)

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            ' This Catch must stay ahead of the general one, which would otherwise catch a thread
            ' abort and wrap it as an ApplicationException. Rethrowing bare keeps the original
            ' exception type and stack.
            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataTable: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataTable
        Return mlDataTable

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataTable with the values. Returns the new DataTable.
    ''' </summary>
    ''' <return>clsDtSupplier</return>

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldSupplierCode As String) As clsDtSupplier

        Dim mlDataTable As clsDtSupplier

        ' The sort text is checked before it is concatenated into the SQL. A Nothing or rejected
        ' clause throws here, inside the Try, and is wrapped below.
        Try

            ' Check the sort order
            CheckOrderBy(strOrderBy)

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode" &
 " ORDER BY " & strOrderBy

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter to Sql Command
                    cmdPcs.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataTable (clsDtSupplier declared in clsDbSupplier)
                        mlDataTable = New clsDtSupplier

                        ' Fill the DataTable with the records from the Database
                        daPcs.Fill(mlDataTable)

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataTable: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataTable
        Return mlDataTable

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSet() As clsDsSupplier

        ' Fill below writes into the table named "Supplier". If clsDsSupplier holds no table by
        ' that exact name, Fill creates a new untyped table with that name, and the rows go there
        ' instead.
        Dim mlDataSet As clsDsSupplier

        ' All rows come back unsorted. GetDataSetSort adds a checked ORDER BY.
        Try

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        ' The sort text is checked before it is concatenated into the SQL. A Nothing or rejected
        ' clause throws here and is wrapped below.
        Try

            ' Check the sort order
            CheckOrderBy(strOrderBy)

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] ORDER BY " & strOrderBy

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        Try

            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            ' These same SqlParameter objects are added to the command further down. A parameter
            ' still held by another command's collection makes AddRange throw an
            ' ArgumentException, so each call needs fresh parameter objects.
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Calling with no arguments gives an empty array and no conditions. Passing Nothing
            ' explicitly for the array makes For Each throw, and that error is wrapped below.
            For Each mlParameter In aspParams
                ' This throw is inside the Try, so it reaches the caller wrapped in the
                ' ApplicationException built below. A parameter with a Nothing name fails here
                ' with a NullReferenceException, which is wrapped the same way.
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' The column name is the parameter name with the '@' trimmed, so
                ' "@fldSupplierCity" gives "[fldSupplierCity] = @fldSupplierCity". Each parameter
                ' name must therefore equal a Supplier column name, or the server rejects the
                ' query. Trim also strips any trailing '@'.
                malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
            Next
            ' With no parameters there is no WHERE, and every supplier row is returned. Several
            ' parameters are joined with AND, so a row must meet all of them.
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter(s) to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        ' The WHERE clause is built as in GetDataSet, and the ORDER BY is then checked and
        ' appended after it.
        Try

            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            ' Fresh SqlParameter objects are needed per call here too, since AddRange below throws
            ' for a parameter already in another command's collection.
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each mlParameter In aspParams
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' Same mapping as GetDataSet: "@fldSupplierCity" becomes "[fldSupplierCity] =
                ' @fldSupplierCity", so parameter names must be column names.
                malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
            Next
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Check the sort order
            CheckOrderBy(strOrderBy)

            ' ORDER BY has to follow the WHERE clause, so it is appended only after the conditions
            ' are built. CheckOrderBy runs before the connection opens, so a rejected clause never
            ' reaches the database.
            strSQL += " ORDER BY " & strOrderBy

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter(s) to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        ' Only String-valued parameters get LIKE here. Everything else is an exact match.
        Try

            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            ' Fresh SqlParameter objects are needed per call here too, since AddRange below throws
            ' for a parameter already in another command's collection.
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each mlParameter In aspParams
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' A String value becomes a LIKE condition, and any other type becomes an equality.
                ' The caller must supply the wildcards: Value "Bolt%" on "@fldSupplierName"
                ' matches names starting with "Bolt", while "Bolt" with no wildcard matches only
                ' the whole value. A Nothing or DBNull value is not a String, so it takes the "="
                ' branch, and under standard SQL NULL comparison that condition matches no rows.
                If TypeOf (mlParameter.Value) Is String Then
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] LIKE " & mlParameter.ParameterName)
                Else
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
                End If

            Next
            ' With no parameters there is no WHERE, and every supplier row is returned. Mixed LIKE
            ' and "=" conditions are joined with AND.
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter(s) to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves rows from the database table and fills a new DataSet with the values. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        ' The WHERE clause is built as in GetDataSetLike, and the ORDER BY is then checked and
        ' appended after it.
        Try

            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each mlParameter In aspParams
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' Same String test as GetDataSetLike. String values use LIKE with caller-supplied
                ' wildcards. Other types, Nothing and DBNull get "=".
                If TypeOf (mlParameter.Value) Is String Then
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] LIKE " & mlParameter.ParameterName)
                Else
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
                End If

            Next
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Check the sort order
            CheckOrderBy(strOrderBy)

            ' ORDER BY goes after the WHERE clause. A rejected clause throws before any connection
            ' is opened.
            strSQL += " ORDER BY " & strOrderBy

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameter(s) to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill the DataSet with the records from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves a record from the database table and fills a new DataSet with the value. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>

    Friend Shared Function GetDataSet(ByVal strfldSupplierCode As String) As clsDsSupplier

        ' An unknown code gives an empty Supplier table rather than an error.
        Dim mlDataSet As clsDsSupplier

        Try

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameters to Sql Command
                    cmdPcs.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill DataSet with the record from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves a record from the database table and fills a new DataSet with the value. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldSupplierCode As String) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        ' The sort is checked before the SQL is built. A rejected clause stops the method before
        ' any connection work.
        Try

            ' Check the sort order
            CheckOrderBy(strOrderBy)

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode" &
 " ORDER BY " & strOrderBy

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameters to Sql Command
                    cmdPcs.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill DataSet with the record from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataSet: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves the record for the specified primary key from the database table and fills a new DataSet with the value. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>

    Friend Shared Function GetRecord(ByVal strfldSupplierCode As String) As clsDsSupplier

        ' An unknown code returns a DataSet whose Supplier table is empty, not Nothing or an
        ' error. The caller must check the row count.
        Dim mlDataSet As clsDsSupplier

        Try

            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameters to Sql Command
                    cmdPcs.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill DataSet with the record from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetRecord: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetRecord: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
        ''' <summary>
    ''' Retrieves a record from the database table using the SqlParameter passed to the Function and fills a new DataSet with the value. Returns the new DataSet.
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        Try
            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            ' Fresh SqlParameter objects are needed per call here too, since AddRange below throws
            ' for a parameter already in another command's collection.
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each mlParameter In aspParams
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' Same mapping as GetDataSet: the parameter name minus '@' must be a Supplier
                ' column name.
                malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
            Next
            ' With no parameters this returns every supplier, not a single record. Nothing here
            ' limits the result to one row either.
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameters to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill DataSet with the record from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetRecord: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetRecord: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
    ''' <summary>
    ''' Retrieves records from the database table using the SqlParameter passed to the Function and fills a new DataSet with the value. Returns the new DataSet
    ''' </summary>
    ''' <return>clsDsSupplier</return>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSupplier

        Dim mlDataSet As clsDsSupplier

        Try
            ' Declare an SqlParameter and a List of Strings to hold the search conditions
            Dim mlParameter As SqlParameter
            Dim malParameters As New List(Of String)

            ' Create the SQL query  (SqlParameters optional)
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            For Each mlParameter In aspParams
                If Not mlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & mlParameter.ParameterName)
                End If

                ' Same String test as GetDataSetLike. String values use LIKE with caller-supplied
                ' wildcards. Other types, Nothing and DBNull get "=".
                If TypeOf (mlParameter.Value) Is String Then
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] LIKE " & mlParameter.ParameterName)
                Else
                    malParameters.Add("[" & mlParameter.ParameterName.Trim("@"c) & "] = " & mlParameter.ParameterName)
                End If

            Next
            ' With no parameters this returns every supplier. The conditions are joined with AND.
            If malParameters.Count > 0 Then
                strSQL += " WHERE " & Join(malParameters.ToArray, " AND ")
            End If

            ' Create a new Sql Connection (Connection.PcsConnectionString in Module modGlobals)
            Using cnPcs As New SqlConnection(Connection.PcsConnectionString)
                ' Open the Sql Connection
                cnPcs.Open()

                ' Create new Sql Command
                Using cmdPcs As New SqlCommand(strSQL, cnPcs)
                    ' Set the Sql Command Timeout
                    cmdPcs.CommandTimeout = 30

                    ' Add Parameters to Sql Command
                    cmdPcs.Parameters.AddRange(aspParams)

                    ' Create new Sql Data Adapter
                    Using daPcs As New SqlDataAdapter(cmdPcs)

                        ' Create new DataSet (clsDsSupplier declared in clsDsSupplier)
                        mlDataSet = New clsDsSupplier

                        ' Fill DataSet with the record from the Database
                        daPcs.Fill(mlDataSet, "Supplier")

                    End Using   ' daPcs
                End Using   ' cmdPcs
                ' Close the Sql Connection
                cnPcs.Close()
            End Using   ' cnPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetRecord: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetRecord: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' Return the DataSet
        Return mlDataSet

    End Function
#End Region

    ''' <summary>
    ''' Retrieves the first record from the database table and fills a new DataRow with the value. Returns the new DataRow.
    ''' </summary>
    ''' <return>clsDrSupplier</return>

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSupplier

        ' This uses the caller's connection, which the method never opens or closes.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, so the
        ' connection's state is the same before and after the call.
        Dim mlDrSupplier As clsDrSupplier = Nothing

        Try
            ' Create the SQL query 
            Dim strSQL As String = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Create new Sql Command
            Using cmdPcs As New SqlCommand(strSQL, scConnection)
                ' Set the Sql Command Timeout
                cmdPcs.CommandTimeout = 30

                ' Create new Sql Data Adapter
                Using daPcs As New SqlDataAdapter(cmdPcs)

                    ' Create new DataTable (clsDtSupplier declared in clsDbSupplier)
                    Using mlDataTable As New clsDtSupplier

                        ' Fill the DataTable with the records from the Database
                        daPcs.Fill(mlDataTable)

                        ' An empty table leaves the result as Nothing, so callers must test for
                        ' Nothing. The query has no ORDER BY, so which row comes first is up to
                        ' the server.
                        If mlDataTable.Rows.Count > 0 Then
                            ' If the rows of clsDtSupplier are not clsDrSupplier, DirectCast
                            ' throws an InvalidCastException, which is wrapped below.
                            mlDrSupplier = DirectCast(mlDataTable.Rows(0), clsDrSupplier)
                        End If

                    End Using   ' mlDataTable
                End Using   ' daPcs
            End Using   ' cmdPcs

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' "clsDbSupplier.GetDataRow: Error ..." says where the error occured
            Throw New ApplicationException("clsDbSupplier.GetDataRow: Error retrieving data from table ""Supplier"": " & ex.Message, ex)

        End Try

        ' This returns Nothing when the Supplier table has no rows.
        Return mlDrSupplier

    End Function

    ''' <summary>
    ''' Checks that an ORDER BY clause holds only column names, brackets, dots, commas and spaces.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)

        ' Nothing and the empty string both fail, because the pattern needs at least one
        ' character. Only column names, each with an optional ASC or DESC, pass, so
        ' "[fldSupplierName] DESC, fldSupplierCode" is accepted while anything holding a quote,
        ' semicolon, dash or parenthesis is rejected. The text is still pasted into the SQL as
        ' given, so column names and keywords are not checked against the table.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

    End Sub
End Class
