Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbNLISTesting

#Region " CRUD Methods: Retrieve data from database"
    ' ------------------------------------------------------------------------
    ' DataSet GetRecord(scConnection, stTransaction, aspParams)
    '   Returns a Typed DataSet containing data rows identified by 
    '   SqlParameters.
    ' ------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsNLISTesting

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dstDataSet As New clsDsNLISTesting

                    ' Add the data from the table to the clsDsNLISTesting
                    '   typed DataSet
                    sdaDataAdapter.Fill(dstDataSet, "NLISTesting")

                    ' Return the clsDsNLISTesting typed DataSet
                    Return dstDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing
            '   the error.
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Function


    ' ------------------------------------------------------------------------
    ' DataSet GetRecordLike(scConnection, stTransaction, aspParams)
    '   Returns a Typed DataSet containing data rows identified by like SqlParameters.
    '   Param uses % like procedures.
    ' ------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsNLISTesting

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                ' Create a data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    Dim dstDataSet As New clsDsNLISTesting

                    ' Add the data from the table to the clsDsNLISTesting typed DataSet
                    sdaDataAdapter.Fill(dstDataSet, "NLISTesting")

                    ' Return the clsDsNLISTesting typed DataSet
                    Return dstDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.GetRecord: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Function


    ' ------------------------------------------------------------------------
    ' void Fill(dsDataSet)
    '   Fills a DataSet with all of the rows in the table.  Calling
    '   the forth will append rows to the DataSet if the newly returned
    '   rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Create a data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillSort(dsDataSet, strOrderBy)
    '   Fills a DataSet with all of the rows in the table.  Calling
    '   the forth will append rows to the DataSet if the newly returned
    '   rows are already in the DataSet. This method sorts the rows.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]" & " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Create a data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void Fill(dsDataSet, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters.  Calling the forth will append rows to the 
    '   DataSet if the newly returned rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillSort(dsDataSet, strOrderBy, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters. The rows are sorted.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            strSqlStatement &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillLike(dsDataSet, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters.  Parameter values containing strings use LIKE
    '   procedures for Wild Card searching.
    ' ------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillLikeSort(dsDataSet, strOrderBy, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters.  Parameter values containing strings use LIKE
    '   procedures for Wild Card searching.
    '   The rows are sorted.
    ' ------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            strSqlStatement &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void Fill(dsDataSet, fldNLISTestingID)
    '   Fills a DataSet with the rows with passed Primary Keys.  Calling
    '   the forth will append rows to the DataSet if the newly returned
    '   rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldNLISTestingID As Long)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID"

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillSort(dsDataSet, strOrderBy, fldNLISTestingID)
    '   Fills a DataSet with the rows with passed Primary Keys. The rows are
    '   sorted. Calling the forth will append rows to the DataSet if the
    '   newly returned rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldNLISTestingID As Long)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting] WHERE [fldNLISTestingID] = @fldNLISTestingID" & " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open Connection
                scConnection.Open()

                ' Create a command
                Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                    scCommand.CommandTimeout = 30

                    ' Add parameters
                    scCommand.Parameters.AddWithValue("@fldNLISTestingID", lngfldNLISTestingID)

                    ' Create data adapter
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                        ' Load DataSet
                        sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void Fill(dsDataSet, scConnection)
    '   Fills a DataSet with the rows from the table using an existing 
    '   SqlConnection.  Calling the forth will append rows to the DataSet if 
    '   the newly returned rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                scCommand.CommandTimeout = 30

                ' Create a data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Load DataSet
                    sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillSort(dsDataSet, strOrderBy, scConnection)
    '   Fills a DataSet with the rows from the table using an existing 
    '   SqlConnection. The rows are sorted. Calling the forth will append 
    '   rows to the DataSet if the newly returned rows are already in the 
    '   DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try

            Dim strSqlStatement As String

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]" & " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                scCommand.CommandTimeout = 30

                ' Create a data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Load DataSet
                    sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void Fill(dsDataSet, scConnection, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters.  Calling the forth will append rows to the 
    '   DataSet if the newly returned rows are already in the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Load DataSet
                    sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' void FillSort(dsDataSet, strOrderBy, scConnection, aspParams)
    '   Fills a DataSet with the rows from the table which are identified 
    '   by the SqlParameters. The rows are sorted. Calling the forth will 
    '   append rows to the DataSet if the newly returned rows are already in 
    '   the DataSet.
    ' ------------------------------------------------------------------------
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strSqlStatement As String
            Dim lstParams As New Generic.List(Of String)

            ' Assign the query to a string
            strSqlStatement = "SELECT [fldNLISTestingID], [fldNLISTestingType], [fldNLISTestingProgram], [fldNLISTestingstatusCode], [fldNLISTestingStateCode], [fldNLISTestingProcessorType], [fldNLISTestingRegim], [fldNLISTestingBasis], [fldNLISTestingReportable], [fldNLISTestingCritical], [fldNLISTestingResidue], [fldNLISTestingAction], [fldNLISTestingInstructions] FROM [NLISTesting]"

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading " & "'@'. Parameter: " & spParam.ParameterName)
                End If

                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If lstParams.Count > 0 Then
                strSqlStatement &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            strSqlStatement &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Create a command
            Using scCommand As New SqlCommand(strSqlStatement, scConnection)

                scCommand.CommandTimeout = 30

                ' Add parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create data adapter
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)

                    ' Load DataSet
                    sdaDataAdapter.Fill(dsDataSet, "NLISTesting")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Do nothing, normal error when Response.End() is called
            Throw

        Catch ex As Exception

            ' An error has occurred, throw an ApplicationException containing the error.
            Throw New ApplicationException("clsDbNLISTesting.Fill: Error retrieving data " & "from table ""NLISTesting"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

    ' ------------------------------------------------------------------------
    ' String CheckedOrderBy(strOrderBy)
    '   Returns the sort clause if it holds only column names, each
    '   optionally followed by ASC or DESC.
    ' ------------------------------------------------------------------------
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String

        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        Return strOrderBy

    End Function

End Class
