Imports System.Data.SqlClient
Imports clsGlobals = PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbOrderTemplatesDetails

#Region " Select Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Checks that the ORDER BY text names only columns of the table "OrderTemplatesDetails",
    ''' each optionally followed by ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <returns>The checked ORDER BY text</returns>
    ''' -----------------------------------------------------------------------------
    Private Shared Function CheckOrderTemplatesDetailsOrderBy(ByVal strOrderBy As String) As String

        ' This list must match the table's columns. A column added to the table cannot be sorted
        ' on until it is also added here, because any name not listed makes this method throw.
        Dim astrColumns() As String = {"OrderTemplateID", "ProductID", "OrderTemplateQty", "OrderTemplatePrice", "OrderTemplateNote", "OrderTemplateItemType"}

        ' A Nothing argument is read as an empty string. An empty string or a stray comma yields
        ' an item with no words. So Nothing, "", "ProductID," and ",ProductID" all throw rather
        ' than leaving a bare ORDER BY in the query.
        For Each strItem As String In If(strOrderBy, String.Empty).Split(","c)
            ' Items are split only on spaces and tabs. For "ProductID DESC, [OrderTemplateQty]"
            ' the items give {"ProductID", "DESC"} and {"[OrderTemplateQty]"}. A line break inside
            ' an item stays part of a word, so that word fails the name check.
            Dim astrWords() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' An item is a column name alone or a name followed by one direction word. Three or
            ' more words, such as a COLLATE clause, are rejected.
            Dim blnValid As Boolean = astrWords.Length = 1 OrElse astrWords.Length = 2

            If blnValid Then
                Dim strColumn As String = astrWords(0)
                ' Brackets are removed only when both are present around at least one character.
                ' So "[]", "[ProductID" and "ProductID]" keep their brackets and fail the name
                ' check.
                If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' The name test ignores case, so "productid" passes and goes into the query
                ' exactly as the caller wrote it.
                blnValid = Array.Exists(astrColumns, Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If

            If blnValid AndAlso astrWords.Length = 2 Then
                ' The second word must be ASC or DESC, in any case; anything else rejects the
                ' item.
                blnValid = String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)
            End If

            If Not blnValid Then
                ' One bad item rejects the whole clause, and the message carries the full text as
                ' passed in. The sort methods call this inside their Try blocks, so this exception
                ' reaches their callers wrapped in a second ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next

        ' Returns the caller's text unchanged, with its brackets, case and spacing, not the
        ' stripped column names. Every comma-separated item has passed the checks above, so the
        ' query only ever receives listed column names, brackets, ASC, DESC, commas and
        ' whitespace.
        Return strOrderBy

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <returns>clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails

        ' Not initialized because every Catch rethrows, so Return is reached only after the table
        ' was created and filled.
        Dim myTable As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails

        Try

            ' Create the query text
            Const strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            ' Each call opens its own connection from clsGlobals.Connection.RalbetoConnectionString.
            ' The Using block closes it even when Fill fails.
            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    ' The timeout is in seconds. A query that runs longer than 15 seconds raises a
                    ' SqlException, which the catch wraps.
                    myCommand.CommandTimeout = 15

                    'Bind Parameters
                    myCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Fill the data table
                        myTable = New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' When no row matches both keys, the result is an empty table, never
                        ' Nothing.
                        myAdapter.Fill(myTable)
                    End Using
                End Using
                ' Reached only on success; on failure the Using disposal closes the connection.
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort is not turned into an ApplicationException by
            ' the handler below.
            Throw
        Catch ex As System.Exception
            ' Callers receive an ApplicationException whose message starts with the class and
            ' method name and whose InnerException holds the original error.
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myTable

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <returns>clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails

        Dim myTable As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails

        ' The ORDER BY text is checked while the query string is built, before the connection
        ' opens. A rejected clause therefore makes no database call, and its exception passes
        ' through the catch below.
        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & CheckOrderTemplatesDetailsOrderBy(strOrderBy)

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    'Bind Parameters
                    myCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Fill the data table
                        myTable = New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Both keys are fixed, so the sort only orders rows that share the same
                        ' key pair.
                        myAdapter.Fill(myTable)
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataTable: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myTable

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet() As clsRalbetoDsOrderTemplatesDetails

        ' Fill stores the rows under the table name "OrderTemplatesDetails" in the dataset, so
        ' code reading the result must look them up by that name.
        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        ' There is no WHERE clause, so every row of the table is read into memory in one call.
        Try

            ' Create the query text
            Const strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        ' The dataset is never Nothing here; an empty table gives a dataset whose
        ' "OrderTemplatesDetails" table has no rows.
        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        ' The ORDER BY check runs first; Nothing or an empty string throws here instead of
        ' returning unsorted rows.
        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] ORDER BY " & CheckOrderTemplatesDetailsOrderBy(strOrderBy)

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            ' Each parameter name becomes the column name in the SQL text, so "@ProductID" gives
            ' "[ProductID] = @ProductID". Unlike the ORDER BY text, the name is not checked
            ' against the column list. It must be an exact column name, and an unknown name fails
            ' only when SQL Server runs the query.
            For Each objParam As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name serves both as the placeholder
                ' in the text and as the bound parameter.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' Trim("@"c) drops every leading and trailing '@', so "@ProductID" becomes
                    ' "ProductID". A DBNull value yields "= NULL", which matches no row under SQL
                    ' Server's default ANSI_NULLS setting.
                    lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                ' With no parameters, no WHERE is added and the whole table is returned. Several
                ' parameters are joined with AND, for example " WHERE [OrderTemplateID] =
                ' @OrderTemplateID AND [ProductID] = @ProductID".
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' The same SqlParameter objects are added to the command below. A SqlParameter can
            ' belong to only one command's collection, so each call needs newly created parameter
            ' objects rather than ones already passed to a command.
            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            ' Same rules as GetDataSet: each name, without its '@', is used as the column name and
            ' is not checked against the column list.
            For Each objParam As SqlClient.SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                ' With no parameters, no WHERE is added and the sort applies to the whole table.
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' ORDER BY must come after the WHERE clause. A bad parameter name throws in the loop
            ' above before the ORDER BY text is checked.
            strQuery &= " ORDER BY " & CheckOrderTemplatesDetailsOrderBy(strOrderBy)

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All string parameters are combined with the LIKE operator</para>
    ''' <para>All non-string parameters are combined with the = operator</para>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            For Each objParam As SqlClient.SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' The operator depends on the runtime type of Value, not on SqlDbType. A
                    ' String value gets LIKE; anything else, including Nothing and DBNull, gets
                    ' "=".
                    If TypeOf objParam.Value Is String Then
                        ' No wildcards are added here; the caller puts % or _ into the value. For
                        ' example, Value "Blue%" on "@OrderTemplateNote" gives
                        ' "[OrderTemplateNote] LIKE @OrderTemplateNote" and matches notes starting
                        ' with Blue. A string with no wildcard matches only the whole value.
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                    Else
                        ' A DBNull value here yields "= NULL", which under SQL Server's default
                        ' ANSI_NULLS setting matches no row.
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                ' With no parameters, the whole table is returned. Mixed conditions are joined
                ' with AND, for example " WHERE [OrderTemplateNote] LIKE @OrderTemplateNote AND
                ' [ProductID] = @ProductID".
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All string parameters are combined with the LIKE operator</para>
    ''' <para>All non-string parameters are combined with the = operator</para>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            For Each objParam As SqlClient.SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' As in GetDataSetLike, a String value gets LIKE with the caller's own
                    ' wildcards, and every other value gets "=".
                    If TypeOf objParam.Value Is String Then
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            ' Appended after the WHERE clause. The check runs before any connection is opened, so
            ' a rejected clause never reaches the database.
            strQuery &= " ORDER BY " & CheckOrderTemplatesDetailsOrderBy(strOrderBy)

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Const strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            ' The same query as GetDataTable by keys, but the rows are returned in a dataset under
            ' the table name "OrderTemplatesDetails".
            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15
                    'Bind Parameters
                    myCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="strOrderBy">String value used for the SQL ORDER BY clause</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        ' The ORDER BY check runs before the connection opens, and its exception is wrapped by the
        ' catch below.
        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID ORDER BY " & CheckOrderTemplatesDetailsOrderBy(strOrderBy)

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15
                    'Bind Parameters
                    myCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataSet: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal intOrderTemplateID As Integer, ByVal intProductID As Integer) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        ' Nothing limits the result to one row. The dataset holds every row that matches both
        ' keys, or none, and an empty result is not an error.
        Try

            ' Create the query text
            Const strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @OrderTemplateID AND [ProductID] = @ProductID"

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15
                    'Bind Parameters
                    myCommand.Parameters.AddWithValue("@OrderTemplateID", intOrderTemplateID)
                    myCommand.Parameters.AddWithValue("@ProductID", intProductID)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            ' With no parameters, this returns every row of the table, not a single record.
            For Each objParam As SqlClient.SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15
                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)
                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' As in the other dataset methods, the rows are stored under the table
                        ' name "OrderTemplatesDetails".
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the requested columns from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters</param>
    ''' <returns>clsRalbetoDsOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' <para>All string parameters are combined with the LIKE operator</para>
    ''' <para>All non-string parameters are combined with the = operator</para>
    ''' <para>All parameters are combined with the AND operator</para>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrderTemplatesDetails

        Dim myDS As clsRalbetoDsOrderTemplatesDetails

        Try

            ' Create the query text
            Dim strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            'Create Parameters
            Dim lstrWhereConditions As New List(Of String)
            For Each objParam As SqlClient.SqlParameter In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                Else
                    ' A String value gets LIKE and may match many rows; the result is not limited
                    ' to one.
                    If TypeOf objParam.Value Is String Then
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] LIKE " & objParam.ParameterName)
                    Else
                        lstrWhereConditions.Add("[" & objParam.ParameterName.Trim("@"c) & "] = " & objParam.ParameterName)
                    End If
                End If
            Next

            'Bind params to the query
            If lstrWhereConditions.Count > 0 Then
                strQuery &= " WHERE " & Join(lstrWhereConditions.ToArray(), " AND ")
            End If

            Using myConnection As New SqlClient.SqlConnection(clsGlobals.Connection.RalbetoConnectionString)
                myConnection.Open()
                Using myCommand As New SqlClient.SqlCommand(strQuery, myConnection)
                    myCommand.CommandTimeout = 15

                    ' Bind params to the command
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create the adapter
                    Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                        ' Create the data set
                        myDS = New clsRalbetoDsOrderTemplatesDetails
                        ' Fill the data set
                        myAdapter.Fill(myDS, "OrderTemplatesDetails")
                    End Using
                End Using
                myConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetRecord: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return myDS

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the first row from the table "OrderTemplatesDetails"
    ''' </summary>
    ''' <returns>clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails</returns>
    ''' <remarks>
    ''' <para>The query selects the following columns from the database:</para>
    ''' <list type="bullet">
    ''' <item>[OrderTemplateID]</item>
    ''' <item>[ProductID]</item>
    ''' <item>[OrderTemplateQty]</item>
    ''' <item>[OrderTemplatePrice]</item>
    ''' <item>[OrderTemplateNote]</item>
    ''' <item>[OrderTemplateItemType]</item>
    ''' </list>
    ''' </remarks>
    ''' <revisionHistory>
    ''' <revision date="9/18/2008"><![CDATA[Generated Code]]></revision>
    ''' </revisionHistory>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails

        Dim drReturn As clsRalbetoDrOrderTemplatesDetails = Nothing

        Try

            ' Create the query text
            Const strQuery As String = "SELECT [OrderTemplateID], [ProductID], [OrderTemplateQty], [OrderTemplatePrice], [OrderTemplateNote], [OrderTemplateItemType] FROM [OrderTemplatesDetails]"

            ' Runs on the caller's connection and never opens, closes or disposes it.
            ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and
            ' it leaves an already open connection open.
            Using myCommand As New SqlClient.SqlCommand(strQuery, scConnection)
                myCommand.CommandTimeout = 15

                ' Create the adapter
                Using myAdapter As New SqlClient.SqlDataAdapter(myCommand)
                    ' Fill the data table
                    Using myTable As New clsRalbetoDbOrderTemplatesDetails.clsRalbetoDtOrderTemplatesDetails
                        ' Reads every row of the table, with no WHERE or ORDER BY, and keeps only
                        ' one. SQL gives no fixed row order without ORDER BY, so which row comes
                        ' first is not defined.
                        myAdapter.Fill(myTable)
                        ' An empty table leaves drReturn as Nothing, so callers must check for
                        ' Nothing before using the row.
                        If myTable.Rows.Count > 0 Then
                            ' The cast depends on the typed table creating
                            ' clsRalbetoDrOrderTemplatesDetails rows. If a row were of another type,
                            ' the InvalidCastException would be wrapped by the catch below.
                            drReturn = CType(myTable.Rows(0), clsRalbetoDbOrderTemplatesDetails.clsRalbetoDrOrderTemplatesDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped like other errors.
            Throw
        Catch ex As System.Exception
            ' Errors from the caller's connection, for example a connection in an unusable state,
            ' surface here wrapped with this method's name.
            Throw New System.ApplicationException("clsRalbetoDbOrderTemplatesDetails.GetDataRow: " & String.Concat("Error retrieving data from table ", """OrderTemplatesDetails"": ") & ex.Message, ex)
        End Try

        Return drReturn

    End Function

#End Region

End Class ' End of Class clsRalbetoDbOrderTemplatesDetails
