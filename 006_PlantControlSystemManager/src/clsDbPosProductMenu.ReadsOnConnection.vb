Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbPosProductMenu

    ''' <summary>
    ''' Get a single data row from the table.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="guidProductMenuGuid">Key value used in WHERE clause.</param>
    ''' <returns>clsDrPosProductMenu object. Returns Nothing if no records were returned from the query.</returns>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal guidProductMenuGuid As System.Guid _
            ) As clsDrPosProductMenu

        ' This starts as Nothing so that a key with no matching row returns Nothing instead of
        ' throwing.
        Dim drReturn As clsDrPosProductMenu = Nothing

        Try

            Const strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                ' A timeout of 30 seconds is the same as the SqlCommand default. A longer-running
                ' query fails and is wrapped below.
                cmdSQL.CommandTimeout = 30

                ' AddWithValue infers the parameter type from the Guid, so the value is sent as
                ' uniqueidentifier.
                cmdSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    Using dt As New clsDtPosProductMenu()
                        ' Fill leaves a connection that was already open still open. The caller
                        ' owns scConnection and closes it.
                        adpDb.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' Only the first row is used. When the query returns no rows, drReturn
                            ' stays Nothing, and that is what the caller receives.
                            drReturn = DirectCast(dt.Rows(0), clsDrPosProductMenu)
                        End If
                    End Using
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            ' This handler comes before the general one so that a thread abort propagates as
            ' itself and is not wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, SQL errors included, is rethrown as an ApplicationException
            ' that names the table. The original exception is kept as InnerException.
            Throw New ApplicationException("clsDbPosProductMenu.GetDataRow: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function


    ''' <summary>
    ''' Get a full table
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <returns>DataTable of the table</returns>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosProductMenu

        ' dtReturn is only assigned inside Try. Any failure leaves through a Throw, so the Return
        ' below never sees an unassigned value.
        Dim dtReturn As clsDtPosProductMenu

        Try

            Const strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="strOrderBy">Full ORDER BY clause, without the words ORDER BY.</param>
    ''' <returns>DataTable of the table</returns>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection _
            ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try

            ' strOrderBy is appended verbatim after "ORDER BY". It must be a valid sort list such
            ' as "[ProductMenuPage], [ProductMenuYPos] DESC".
            Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table, using optional WHERE clause
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name. All comparisons must be ""=""</param>
    ''' <returns>DataTable of the table rows that match the WHERE clause.</returns>
    Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            ' Called with no parameters, the ParamArray is an empty array, and the loop adds no
            ' conditions.
            For Each spParam As SqlParameter In aspParams
                ' The name must start with "@" because the same string is used twice: once as the
                ' placeholder, and once, with the "@" trimmed, as the column name. For example,
                ' "@ProductMenuPage" becomes "[ProductMenuPage] = @ProductMenuPage". A name
                ' without "@" is rejected before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes "@" from both ends of the name, so the part that is left must match
                ' a column of PosProductMenu exactly, or the server rejects the query.
                asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asList.Count > 0 Then
                ' The conditions are joined with AND, so a row must satisfy every parameter. For
                ' example, two parameters give " WHERE [ProductMenuPage] = @ProductMenuPage AND
                ' [ProductMenuText] = @ProductMenuText". When no parameters are passed the list is
                ' empty and every row is returned.
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command as they are. A
                ' parameter that already belongs to another command's collection is refused with
                ' an ArgumentException, which is wrapped below.
                cmdSQL.Parameters.AddRange(aspParams)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table, using optional WHERE clause
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="strOrderBy">Full ORDER BY clause, without the words ORDER BY.</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name. All comparisons must be ""=""</param>
    ''' <returns>DataTable of the table rows that match the WHERE clause.</returns>
    Friend Shared Overloads Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            ' This builds the same exact-match conditions as GetDataTable: the name "@X" becomes
            ' "[X] = @X", and a name without a leading "@" is rejected.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asList.Count > 0 Then
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE, because SQL requires that order.
            ' strOrderBy is used verbatim, so it must be a valid sort list.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table, using optional WHERE clause. Comparisons use the LIKE condition, except for non-string values (which will use "="). Pass null parameter values for missing conditions.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name.</param>
    ''' <returns>DataTable of the table rows that match the WHERE clause.</returns>
    Friend Shared Overloads Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            ' Every name needs a leading "@", because the trimmed name is used as the column in
            ' the condition.
            Dim lstParams As New List(Of SqlParameter)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A Nothing or DBNull Value leaves the condition out, and the parameter is not
                ' sent.
                If spParam.Value Is Nothing OrElse IsDBNull(spParam.Value) Then
                    Continue For
                End If
                lstParams.Add(spParam)

                ' Only a String Value is compared with LIKE. Any other type falls through to "=".
                ' Wildcards must be part of the value itself:
                ' "Cola%" matches any text that starts with Cola, while "Cola" alone matches only
                ' the exact text.
                If TypeOf spParam.Value Is String Then
                    asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else
                    asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If
            Next

            ' The conditions are ANDed, so all of them must match. With no parameters the whole
            ' table is returned.
            If asList.Count > 0 Then
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(lstParams.ToArray)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table, using optional WHERE clause. Comparisons use the LIKE condition, except for non-string values (which will use "="). Pass null parameter values for missing conditions.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="strOrderBy">Full ORDER BY clause, without the words ORDER BY.</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name.</param>
    ''' <returns>DataTable of the table rows that match the WHERE clause.</returns>
    Friend Shared Overloads Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            Dim lstParams As New List(Of SqlParameter)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A Nothing or DBNull Value leaves the condition out, and the parameter is not
                ' sent.
                If spParam.Value Is Nothing OrElse IsDBNull(spParam.Value) Then
                    Continue For
                End If
                lstParams.Add(spParam)

                ' Only a String Value is compared with LIKE. Any other type is compared with "=".
                ' The caller supplies wildcards such as "%" inside the value.
                If TypeOf spParam.Value Is String Then
                    asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)

                Else
                    asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

                End If
            Next

            If asList.Count > 0 Then
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause built above. strOrderBy is inserted
            ' verbatim.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(lstParams.ToArray)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full table, but load the DataRows with the values from a given record.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="guidProductMenuGuid">Key value used in WHERE clause.</param>
    ''' <returns>DataTable of the table, with the select DataRow filled in.</returns>
    Friend Shared Overloads Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal guidProductMenuGuid As System.Guid _
            ) As clsDtPosProductMenu

        ' This returns a table rather than a single row. An unmatched key gives an empty table,
        ' not Nothing as GetDataRow does.
        Dim dtReturn As clsDtPosProductMenu

        Try

            Const strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                ' The key goes in as a parameter and is typed as uniqueidentifier from the Guid.
                cmdSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns the rows whose key equals guidProductMenuGuid, sorted by strOrderBy. An unmatched
    ''' key gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort( _
                ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
                ByVal guidProductMenuGuid As System.Guid _
                ) As clsDtPosProductMenu

        Dim dtReturn As clsDtPosProductMenu

        Try

            ' The key filter is fixed in the text, and strOrderBy is appended verbatim after it.
            Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                cmdSQL.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dtReturn = New clsDtPosProductMenu()
                    adpDb.Fill(dtReturn)
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dtReturn
    End Function


    ''' <summary>
    ''' Get a full DataSet of the table.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <returns>DataSet of the table</returns>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosProductMenu

        Dim dsReturn As clsDsPosProductMenu

        Try

            Const strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dsReturn = New clsDsPosProductMenu()
                    ' The table name "PosProductMenu" makes Fill load into that DataTable of the
                    ' DataSet, and Fill creates the table if the set does not already have one
                    ' with that name.
                    adpDb.Fill(dsReturn, "PosProductMenu")
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function


    ''' <summary>
    ''' Get a full DataSet of the table.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="strOrderBy">Full ORDER BY clause, without the words ORDER BY.</param>
    ''' <returns>DataSet of the table</returns>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDsPosProductMenu

        Dim dsReturn As clsDsPosProductMenu

        Try

            Dim strSql As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dsReturn = New clsDsPosProductMenu()
                    ' Rows are loaded into the DataSet table named "PosProductMenu", so callers
                    ' look them up under that name.
                    adpDb.Fill(dsReturn, "PosProductMenu")
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function


    ''' <summary>
    ''' Get a full DataSet of the table, with the option to filter on columns.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name.</param>
    ''' <returns>DataSet of the table.</returns>
    Friend Shared Overloads Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPosProductMenu

        Dim dsReturn As clsDsPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            ' Exact-match filter: each "@X" becomes "[X] = @X". A name without "@" is rejected
            ' before the query runs.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asList.Count > 0 Then
                ' The conditions are ANDed. With no parameters the whole table is loaded into the
                ' set.
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dsReturn = New clsDsPosProductMenu()
                    ' Fill targets the DataSet table "PosProductMenu" and creates it if the set
                    ' does not have it.
                    adpDb.Fill(dsReturn, "PosProductMenu")
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function


    ''' <summary>
    ''' Get a full DataSet of the table, with the option to filter on columns.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection</param>
    ''' <param name="strOrderBy">Full ORDER BY clause, without the words ORDER BY.</param>
    ''' <param name="aspParams">Array of parameters for WHERE clause. Set the parameter name to the column name.</param>
    ''' <returns>DataSet of the table.</returns>
    Friend Shared Overloads Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPosProductMenu

        Dim dsReturn As clsDsPosProductMenu

        Try
            Dim strSql As String
            Dim asList As New List(Of String)

            strSql = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"

            ' Each "@X" becomes "[X] = @X". A name must start with "@" because the trimmed name is
            ' used as the column.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asList.Count > 0 Then
                strSql &= " WHERE " & Join(asList.ToArray, " AND ")
            End If

            ' ORDER BY must follow the optional WHERE. strOrderBy is inserted verbatim.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSQL As New SqlCommand(strSql, scConnection)
                cmdSQL.CommandTimeout = 30
                cmdSQL.Parameters.AddRange(aspParams)

                Using adpDb As New SqlDataAdapter(cmdSQL)
                    dsReturn = New clsDsPosProductMenu()
                    ' Sorted rows go into the DataSet table named "PosProductMenu".
                    adpDb.Fill(dsReturn, "PosProductMenu")
                End Using
            End Using

        Catch thrd As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

End Class
