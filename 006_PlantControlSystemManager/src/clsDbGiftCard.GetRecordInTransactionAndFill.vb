Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGiftCard

#Region " GetRecordLike "

    ''' <summary>
    ''' Load a single record from the database based on the LIKE compare condition for parameters.
    ''' </summary>
    ''' <returns> clsDsGiftCard containing one row </returns>
    ''' <param name="scConnection"> SqlConnection object </param>
    ''' <param name="stTransaction"> SqlTransaction object </param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameter objects </param>
    ''' <history>
    '''    [09/08/2006]  Created
    ''' </history> 
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCard
        ' Runs on the caller's connection and transaction, and Nothing is accepted for
        ' stTransaction. The returned clsDsGiftCard is new and may hold zero, one or many rows,
        ' because nothing limits how many rows match.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            ' Each parameter name also serves as the column name, so "@Code" filters [Code]. An
            ' empty array adds no WHERE clause, and every row is returned.
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any SQL is built. The ApplicationException thrown here is
                ' caught by the handler below and wrapped again, so callers find this message in
                ' InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values get LIKE. Every other type, including a Nothing or DBNull
                ' value, gets equality. Example: @Code = "GC%" and @Active = True give " WHERE
                ' [Code] LIKE @Code AND [Active] = @Active".
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends, so "@Code" becomes "[Code]". The value stays
                    ' a parameter and never enters the SQL text.
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            ' If scConnection has a pending local transaction, stTransaction must be that
            ' transaction, or SqlCommand refuses to execute.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' The timeout is in seconds. A slower query raises a SqlException, which is
                ' wrapped below.
                scCommand.CommandTimeout = 30
                ' The same objects that named the columns are bound here, so the names in the
                ' WHERE text and in the collection always agree.
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)

                    Dim dsDataSet As New clsDsGiftCard
                    ' Fill opens scConnection if it is closed and closes it again afterwards. A
                    ' connection that is already open is left open.
                    scAdapter.Fill(dsDataSet, "GiftCard")

                    Return dsDataSet
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not disguised as an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure reaches the caller as ApplicationException, with the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbGiftCard.GetRecord: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Fill "

    ''' <summary>
    ''' Fills dsDataSet with all records from the table "GiftCard".
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard data set.</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    [02/06/2006]
    '''            Added support for connection pooling
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Loads every GiftCard row on a new pooled connection. Rows are added to the "GiftCard"
        ' table of dsDataSet, which Fill creates if it is absent. Existing rows are kept. If that
        ' table has a primary key, rows with a matching key are refreshed rather than added twice.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            ' The Using block disposes the connection even when Fill throws, so it always goes
            ' back to the pool.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " FillSort "

    ''' <summary>
    ''' Fills dsDataSet with all records from the table "GiftCard".
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard data set.</param>
    ''' <param name="strOrderBy">ORDER BY clause value. Can be null.</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    [02/06/2006]
    '''            Added support for connection pooling
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' strOrderBy is appended verbatim after ORDER BY, so it must be a valid sort list for this
        ' table, e.g. "[Created] DESC, [Code]". That error then arrives wrapped in
        ' ApplicationException.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)

            ' Each call opens and disposes its own connection, so rows read here are not part of
            ' any caller's transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " Fill With Conditions Parameters "

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    '''  Parameters are ANDed together.  The compare is based on equality.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/08/2006] Created.
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Every condition uses equality, String values included, so '%' and '_' in a value match
        ' literally. Conditions are ANDed, and an empty parameter list returns all rows.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                ' A name without '@' would produce a column reference with no matching parameter,
                ' so it is rejected before the SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@Active" with value True gives "[Active] = @Active".
                lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Names were checked above, so each placeholder in the WHERE text has a
                    ' matching parameter here.
                    scCommand.Parameters.AddRange(aspParams)

                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillSort With Conditions Parameters "

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    '''  Parameters are ANDed together.  The compare is based on equality.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="strOrderBy"> ORDER BY clause value. Can be null.</param> 
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/08/2006] Created.
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter plus sort. The WHERE clause is built first because SQL requires ORDER BY
        ' to follow it.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@Code" with "GC-100" gives "[Code] = @Code", an exact match.
                lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            ' strOrderBy is appended verbatim, with the same rules as in FillSort. It must name
            ' columns of GiftCard; an empty value or Nothing leaves the rows unsorted.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " FillLike With Conditions Parameters "

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on LIKE.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/08/2006] Created.
    ''' </history>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Same filter rules as GetRecordLike: String values use LIKE and all others use equality.
        ' Here the rows go into the caller's dataset on a new connection.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only the runtime type of Value decides the operator. A parameter created with a
                ' string type but a Nothing value still gets "=".
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies any wildcards in the value. "GC" with no '%' matches
                    ' only the exact code "GC".
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillLikeSort With Conditions Parameters "

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on LIKE.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="strOrderBy"> ORDER BY clause value. Can be null.</param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/08/2006] Created.
    ''' </history>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter plus sort on a new connection. The WHERE clause comes before ORDER BY.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: @Code = "GC%" and @InitialValue = 25 give "[Code] LIKE @Code AND
                ' [InitialValue] = @InitialValue".
                If TypeOf spParam.Value Is String Then
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            ' Appended verbatim after WHERE.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillByPrimaryKey "

    ''' <summary>
    ''' Fills dsDataSet with values from for the given primary key(s)
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard</param>
    ''' <param name="intGiftCardID">Primary key member (No key conflict)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    Tuesday, January  18, 2005 Corrected the SqlType of the parameter values
    '''    [02/06/2006] Added support for connection pooling
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intGiftCardID As Int32)

        ' Selects by GiftCardID on a new connection. An id with no row adds nothing to dsDataSet
        ' and raises no error.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue with an Int32 sends the value as SqlDbType.Int, which matches
                    ' the parameter type the WHERE clause compares against.
                    scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " FillSortByPrimaryKey "

    ''' <summary>
    ''' Fills dsDataSet with values from for the given primary key(s)
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard</param>
    ''' <param name="strOrderBy">ORDER BY clause value. Can be null.</param>
    ''' <param name="intGiftCardID">Primary key member (No key conflict)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    Tuesday, January  18, 2005 Corrected the SqlType of the parameter values
    '''    [02/06/2006] Added support for connection pooling
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intGiftCardID As Int32)

        ' Only one GiftCardID is selected, so strOrderBy affects row order only when more than one
        ' row matches. An empty value leaves the rows unsorted.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameter is bound after the SQL text is built. Only the key is
                    ' parameterized; strOrderBy is part of the text.
                    scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                    Using scAdapter As New SqlDataAdapter(scCommand)
                        scAdapter.Fill(dsDataSet, "GiftCard")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Fill With Database Connection "

    ''' <summary>
    ''' Fills dsDataSet with all records from the table "GiftCard".
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard data set.</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' The caller owns scConnection. No transaction is set, so this cannot run while the
        ' connection has a pending local transaction. Fill opens a closed connection only for the
        ' duration of the call.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using scAdapter As New SqlDataAdapter(scCommand)
                    ' Rows are appended to dsDataSet's "GiftCard" table. Repeated calls add
                    ' duplicates unless that table has a primary key.
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " FillSort With Database Connection "

    ''' <summary>
    ''' Fills dsDataSet with all records from the table "GiftCard".
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard data set.</param>
    ''' <param name="strOrderBy">ORDER BY clause value. Can be null.</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' All rows on the caller's connection, sorted by strOrderBy as given. The caller keeps
        ' ownership of the connection, and this method neither opens nor disposes it.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " Fill With Conditions Parameters and Database Connection "

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on equality.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/25/2006] Created.
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter on the caller's connection. Parameters are ANDed, and an empty list
        ' returns all rows.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Example: "@GiftCardID" with 7 gives "[GiftCardID] = @GiftCardID".
                lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameter objects are now held by this command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillSort With Conditions Parameters and Database Connection"

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on equality.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="strOrderBy"> ORDER BY clause value. Can be null.</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/25/2006] Created.
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter and sort on the caller's connection. The WHERE clause must be complete
        ' before ORDER BY is appended.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            ' Appended verbatim after WHERE. Pass a column list such as "[Activated] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillLike With Conditions Parameters and Database Connection"

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on LIKE.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/22/2006] Created.
    ''' </history>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter on the caller's connection. String values use LIKE and all others use
        ' equality.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A Nothing value is not a String, so it gets "=".
                If TypeOf spParam.Value Is String Then
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillLikeSort With Conditions Parameters and Database Connection"

    ''' <summary>
    ''' Load a dataset based on passed in parameter information
    ''' The parameters are ANDed together.  The compare is based on LIKE.
    ''' </summary>
    ''' <param name="dsDataSet"> clsDsGiftCard </param>
    ''' <param name="strOrderBy"> ORDER BY clause value. Can be null.</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="aspParams"> Variable list of optional SqlClient.SqlParameters objects </param>
    ''' <history>
    '''    [09/25/2006] Created.
    ''' </history>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE filter and sort on the caller's connection. The operator for each parameter follows
        ' the type of its Value, as in FillLike.
        Try
            Dim lstParameters As New List(Of String)
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParameters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If (lstParameters.Count > 0) Then
                strSql &= " WHERE " & Join(lstParameters.ToArray, " AND ")
            End If

            ' Appended verbatim after WHERE.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)


            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region " FillByPrimaryKey With Database Connection "

    ''' <summary>
    ''' Fills dsDataSet with values from for the given primary key(s)
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="intGiftCardID">Primary key member (No key conflict)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    Tuesday, January  18, 2005 Corrected the SqlType of the parameter values
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intGiftCardID As Int32)

        ' Selects by GiftCardID on the caller's connection, with no transaction set. An id with no
        ' row adds nothing.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID"
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Sent as SqlDbType.Int, inferred from the Int32 argument.
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " FillSortByPrimaryKey With Database Connection "

    ''' <summary>
    ''' Fills dsDataSet with values from for the given primary key(s)
    ''' </summary>
    ''' <param name="dsDataSet">clsDsGiftCard</param>
    ''' <param name="strOrderBy">ORDER BY clause value. Can be null.</param>
    ''' <param name="scConnection">SqlClient.SqlConnection (sqlServer)</param>
    ''' <param name="intGiftCardID">Primary key member (No key conflict)</param>
    ''' <history>
    '''    Tuesday, January  18, 2005 Created
    '''    Tuesday, January  18, 2005 Corrected the SqlType of the parameter values
    ''' </history>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intGiftCardID As Int32)

        ' Selects by GiftCardID on the caller's connection, sorted by strOrderBy. With one key,
        ' the sort matters only if several rows match.
        Try
            Dim strSql As String = "SELECT [GiftCardID], [Code], [Created], [Activated], [InitialValue], " & _
                "[CurrentValue], [Active] FROM [GiftCard] WHERE [GiftCardID] = @GiftCardID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@GiftCardID", intGiftCardID)
                Using scAdapter As New SqlDataAdapter(scCommand)
                    scAdapter.Fill(dsDataSet, "GiftCard")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCard.Fill: Error retrieving data from table ""GiftCard"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
