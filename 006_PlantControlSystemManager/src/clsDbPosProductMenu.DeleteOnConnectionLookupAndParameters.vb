Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region " Delete Queries "
    ''' <summary>
    ''' Deletes data from the "PosProductMenu" table using the specified filters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <see cref="SqlConnection"/> object to use to send the delete query to the server.
    ''' </param>
    ''' <param name="aspParams">
    ''' Zero or more parameters used to filter what rows to delete.
    ''' </param>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 52dc72fe-885b-4d42-9241-93513a8c4924, tstamp: 2012-12-02 09:19"), _
     CodeOriginal("Delete 3: by any number of specified columns")> _
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' scConnection must already be open; this method never opens or closes it. The number of
        ' rows removed is not returned, and zero matches is not an error. The caller's
        ' SqlParameter objects themselves are attached to the command, not copies.
        Try
            'Dim declarations
            Dim strSQL As String
            Dim lstrWhereFilters As New List(Of String)

            'Build the first part of the delete statement
            strSQL = "DELETE FROM [PosProductMenu]"

            'Build the where clause (if any filters were passed in)
            For Each spParam As SqlParameter In aspParams
                ' The name is checked first because the text after '@' is placed in the SQL as the
                ' bracketed column name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Each parameter name doubles as the column name: "@ProductMenuPage" gives
                ' "[ProductMenuPage] = @ProductMenuPage". Trim removes '@' from both ends of the
                ' name. A filter whose Value is DBNull.Value, as the nullable Param helpers
                ' produce, compares with '=' and so matches no rows under the default ANSI_NULLS
                ' setting.
                lstrWhereFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no filters no WHERE clause is added, so the statement deletes every row in
            ' PosProductMenu.
            If lstrWhereFilters.Count > 0 Then
                ' Filters are joined with AND, so a row is deleted only when every column matches.
                ' Two filters give "DELETE FROM [PosProductMenu] WHERE [ProductMenuPage] =
                ' @ProductMenuPage AND [ProductMenuXPos] = @ProductMenuXPos".
                strSQL &= " WHERE " & Join(lstrWhereFilters.ToArray(), " AND ")
            End If

            'Create the command
            Using scmDelete As New SqlCommand(strSQL, scConnection)
                'Set the command timeout
                scmDelete.CommandTimeout = 30

                'Add all of the filter params (probably zero or more)
                scmDelete.Parameters.AddRange(aspParams)

                'Delete the data
                scmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is let through unchanged so an abort is not reported as a
            ' delete error.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing '@' check above, is rethrown as
            ' ApplicationException with the table name in the message and the original exception
            ' as InnerException.
            Throw New ApplicationException( _
                "clsDbPosProductMenu.Delete: Error deleting data from table " & _
                """PosProductMenu"": " & ex.Message, _
                ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes a row from the "PosProductMenu" table by a composite primary key.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to use to send the
    ''' delete query to the server.</param>
    ''' <param name="guidProductMenuGuid">Primary key part 1</param>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 63f4b5e5-c457-422a-922b-49f2e3f8a1eb, tstamp: 2012-12-02 09:19"), _
     CodeOriginal("Delete 1.2: by primary key(s) with database transaction")> _
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidProductMenuGuid As Guid _
        )

        ' scConnection must already be open and stTransaction must belong to it. A key that
        ' matches no row completes without error.
        Try
            'Build the query
            Dim strSQL As String = "DELETE FROM [PosProductMenu] WHERE [ProductMenuGuid] = @ProductMenuGuid"

            'Create the command
            Using scmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                ' 30 seconds, the same as the other Delete overloads.
                scmDelete.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid value.
                scmDelete.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)

                'Execute the command
                scmDelete.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped the same way as the other Delete overloads, keeping the original exception
            ' as InnerException.
            Throw New ApplicationException( _
                "clsDbPosProductMenu.Delete: Error deleting data from table " & _
                """PosProductMenu"": " & ex.Message, _
                ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes data from the "PosProductMenu" table using the specified filters.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The <see cref="SqlConnection"/> object to use to send the delete query to the server.
    ''' </param>
    ''' <param name="stTransaction">
    ''' The database transaction in which to delete the data.
    ''' </param>
    ''' <param name="aspParams">
    ''' Zero or more paramters used to filter what rows to delete.
    ''' </param>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: fe8b6b8c-4e14-4ea5-9288-512a447e7234, tstamp: 2012-12-02 09:19"), _
     CodeOriginal("Delete 3.1: by any number of specified columns with database transaction")> _
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Same rules as the overload without a transaction. stTransaction must belong to
        ' scConnection; SqlClient requires the command to carry it whenever the connection has a
        ' pending local transaction.
        Try
            'Dim declarations
            Dim strSQL As String
            Dim lstrWhereFilters As New List(Of String)

            'Build the first part of the delete statement
            strSQL = "DELETE FROM [PosProductMenu]"

            'Build the where clause (if any filters were passed in)
            For Each spParam As SqlParameter In aspParams
                ' The text after '@' becomes the bracketed column name, so the leading '@' is
                ' required.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Same rule as the overload without a transaction: "@ProductMenuXPos" gives
                ' "[ProductMenuXPos] = @ProductMenuXPos", and a DBNull.Value filter matches no
                ' rows under the default ANSI_NULLS setting.
                lstrWhereFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no filters no WHERE clause is added, so the statement deletes every row in
            ' PosProductMenu.
            If lstrWhereFilters.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereFilters.ToArray(), " AND ")
            End If

            'Create the command
            Using scmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout
                scmDelete.CommandTimeout = 30

                'Add all of the filter params (probably zero or more)
                scmDelete.Parameters.AddRange(aspParams)

                'Delete the data
                scmDelete.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped the same way as the other Delete overloads, keeping the original exception
            ' as InnerException.
            Throw New ApplicationException( _
                "clsDbPosProductMenu.Delete: Error deleting data from table " & _
                """PosProductMenu"": " & ex.Message, _
                ex)
        End Try

    End Sub

#End Region

End Class

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region " Data Selection and Filter Methods "

    ''' <summary>
    ''' Selects a single row from the specified data table and returns it as
    ''' a data-row object.
    ''' </summary>
    ''' <param name="dtTable">Data table to select from.</param>
    ''' <param name="aspParams">Filters to use to narrow which rows to select</param>
    ''' <returns>The data row found by the filter, or <c>Null</c> if not found.</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: b492b485-6210-4716-8f6b-2c2bb748491b, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosProductMenu, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosProductMenu
        Dim lstrFilters As New List(Of String)
        Dim adrFound() As clsDrPosProductMenu

        ' With no parameters the filter is empty, and DataTable.Select with an empty expression
        ' returns every current row, so the first row Select returns is passed back.
        Try
            'Build the filter and search the datatable
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Select Case True takes the first Case that holds, so the String test must stay
                ' ahead of IsNumeric: numeric text such as "12" would otherwise be written
                ' unquoted and compared as a number.
                Select Case True
                    Case TypeOf spParam.Value Is String
                        ' Column names are the parameter name without '@' and are not bracketed,
                        ' so they must be valid names in DataColumn expression syntax. Single
                        ' quotes are doubled, so it's becomes 'it''s'.
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    Case TypeOf spParam.Value Is Boolean
                        ' Concatenating a Boolean yields True or False, which the expression
                        ' parser reads as Boolean literals.
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                    Case TypeOf spParam.Value Is Date
                        ' Invariant culture keeps the #...# date literal in a fixed month/day
                        ' order whatever the user's regional settings are.
                        lstrFilters.Add(String.Format( _
                            Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                            spParam.Value))
                    ' Invariant culture renders 12.5 with a period; a comma from a local culture
                    ' would split the expression.
                    Case IsNumeric(spParam.Value)
                        lstrFilters.Add(String.Format( _
                            Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", _
                            spParam.Value))
                    Case TypeOf spParam.Value Is Guid
                        ' The Guid is written as a quoted string and compared against the column
                        ' value by the expression engine.
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Case Else
                        ' A Value of DBNull.Value, as the nullable Param helpers produce, lands
                        ' here and raises this error; a Value of Nothing fails on GetType instead.
                        ' Both are wrapped by the Catch below.
                        Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End Select
            Next

            ' Select reads only current rows, so rows marked Deleted are never matched.
            adrFound = dtTable.Select(String.Join(" AND ", lstrFilters.ToArray))
            If adrFound Is Nothing OrElse adrFound.Length = 0 Then
                ' Nothing, not an exception, is the result when no row matches.
                Return Nothing
            Else
                ' Only the first match is returned; further matching rows are ignored without
                ' error.
                Return adrFound(0)
            End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors, including the unsupported type above, are rethrown as ApplicationException
            ' with the original as InnerException.
            Throw New ApplicationException( _
                "clsDbPosProductMenu.LookupDataRowFromTable: Error filtering data in table " & _
                """PosProductMenu"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Select data from the specified table and returns a new table containing
    ''' only the data matching the filter parameters.
    ''' </summary>
    ''' <param name="dtTable">Data table to select from.</param>
    ''' <param name="aspParams">Filters to use to narrow which rows to keep.</param>
    ''' <returns>The data table found by the filter, or an empty table if none were found.</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 87246334-cb07-42ba-a212-8b3819bd705c, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosProductMenu, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu
        Dim spParam As SqlParameter
        Dim lstrFilters As New List(Of String)
        Dim adrFiltered() As clsDrPosProductMenu
        Dim drFiltered As clsDrPosProductMenu
        Dim dtFiltered As clsDtPosProductMenu

        Try
            ' Created before the filters are built so that an empty result still returns a table.
            dtFiltered = New clsDtPosProductMenu()

            ' Loop through all of the parameters to build the filters
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Same type order and quoting rules as LookupDataRowFromTable; keep the two in
                ' step or the same filters will select different rows.
                Select Case True
                    Case TypeOf spParam.Value Is String
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & _
                            " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    Case TypeOf spParam.Value Is Boolean
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & _
                            " = " & CBool(spParam.Value))
                    Case TypeOf spParam.Value Is Date
                        lstrFilters.Add(String.Format( _
                            Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                            spParam.Value))
                    Case IsNumeric(spParam.Value)
                        lstrFilters.Add(String.Format( _
                            Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", _
                            spParam.Value))
                    Case TypeOf spParam.Value Is Guid
                        lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Case Else
                        Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End Select
            Next

            ' With no parameters the filter is empty and every current row of dtTable is copied.
            adrFiltered = dtTable.Select(String.Join(" AND ", lstrFilters.ToArray))
            If Not adrFiltered Is Nothing Then
                For Each drFiltered In adrFiltered
                    ' ImportRow copies values and row state into dtFiltered, so the returned rows
                    ' are separate from dtTable and edits to them do not reach the source table.
                    dtFiltered.ImportRow(drFiltered)
                Next
            End If

            ' Always a table, empty when nothing matched, never Nothing.
            Return dtFiltered

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosProductMenu.LookupDataTableFromTable: Error filtering data in table " & _
                """PosProductMenu"": " & ex.Message, _
                ex)
        End Try

    End Function

#End Region

#Region " SqlParamater Variable Creation Methods "

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="guidProductMenuGuid">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 51d97e9c-a1b4-4ef2-a5d9-af31192dda1a, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuGuid(ByVal guidProductMenuGuid As Guid) As SqlParameter
        ' The type is set explicitly, so the parameter does not depend on inference from the
        ' value.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuGuid", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidProductMenuGuid}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="guidProductMenuParentGuid">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 335af9ee-7cbc-4f1d-825f-d14fd7a6fd5c, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuParentGuid(ByVal guidProductMenuParentGuid As Guid?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuParentGuid"
        spRet.SqlDbType = SqlDbType.UniqueIdentifier
        ' Nothing is sent as DBNull.Value because SqlClient treats a parameter whose Value is
        ' Nothing as not supplied. Passed to Delete, the DBNull filter becomes "= NULL" and
        ' matches no rows; passed to the Lookup methods, it raises the unsupported-type error.
        If Not guidProductMenuParentGuid.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = guidProductMenuParentGuid
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuPage">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 30b68b4a-b147-4266-8cec-21e672ae0bb0, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuPage(ByVal intProductMenuPage As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductMenuPage", .SqlDbType = SqlDbType.Int, .Value = intProductMenuPage}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuXPos">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: f7f086ee-37e4-43af-b906-9e1ccb63a076, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuXPos(ByVal intProductMenuXPos As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductMenuXPos", .SqlDbType = SqlDbType.Int, .Value = intProductMenuXPos}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuYPos">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 8950b993-c12e-463d-8617-cacd08b6d6b1, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuYPos(ByVal intProductMenuYPos As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductMenuYPos", .SqlDbType = SqlDbType.Int, .Value = intProductMenuYPos}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuWidth">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 181a235b-e083-4898-9a11-2572588b2f3e, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuWidth(ByVal intProductMenuWidth As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductMenuWidth", .SqlDbType = SqlDbType.Int, .Value = intProductMenuWidth}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuHeight">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 852ec703-37d1-4853-b4d9-898b2fcad3bc, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuHeight(ByVal intProductMenuHeight As Integer) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@ProductMenuHeight", .SqlDbType = SqlDbType.Int, .Value = intProductMenuHeight}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="strProductMenuText">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 98873199-3eea-4640-8ad0-604db4a3cff0, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuText(ByVal strProductMenuText As String) As SqlParameter
        ' The value is passed as given; unlike ParamProductMenuFont, this helper does not map
        ' Nothing to DBNull.Value.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuText", .SqlDbType = SqlDbType.NVarChar, .Value = strProductMenuText}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in the parameter
    ''' value to search a varchar column.
    ''' </summary>
    ''' <param name="strProductMenuText">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 39b46075-d328-4ded-bbcd-62b00544bb14, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function LikeParamProductMenuText(ByVal strProductMenuText As String) As SqlParameter
        ' The value is wrapped for a contains match: "10%" becomes "%10[%]%", where [%] matches a
        ' literal percent sign. strProductMenuText must not be Nothing, since Replace is called on
        ' it. The name is the same as ParamProductMenuText's, so passed to Delete or the Lookup
        ' methods it is compared with '=' and the % signs are taken literally.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuText", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strProductMenuText) & "%"}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="abytProductMenuImage">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: ff80053d-9fcd-4691-9ee4-ff581338fa3e, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuImage(ByVal abytProductMenuImage As Byte()) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuImage"
        spRet.SqlDbType = SqlDbType.Image
        ' A Nothing array is sent as DBNull.Value so the parameter is still supplied.
        If abytProductMenuImage Is Nothing Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = abytProductMenuImage
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="strProductMenuProductCode">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: cbb7a397-b546-482d-926e-342d1e3d17ca, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuProductCode(ByVal strProductMenuProductCode As String) As SqlParameter
        ' The value is passed as given, with no mapping of Nothing to DBNull.Value.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strProductMenuProductCode}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in the parameter
    ''' value to search a varchar column.
    ''' </summary>
    ''' <param name="strProductMenuProductCode">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: b31b6107-2684-4f82-a870-a1216fded471, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function LikeParamProductMenuProductCode(ByVal strProductMenuProductCode As String) As SqlParameter
        ' Same wrapping as LikeParamProductMenuText: "A%" becomes "%A[%]%". The argument must not
        ' be Nothing.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductMenuProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="strProductMenuFont">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: f37f9248-7ed8-41bc-8d6a-17be016a69be, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFont(ByVal strProductMenuFont As String) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFont"
        spRet.SqlDbType = SqlDbType.VarChar
        ' Only Nothing becomes NULL; any string is sent as it is.
        If strProductMenuFont Is Nothing Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = strProductMenuFont
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in the parameter
    ''' value to search a varchar column.
    ''' </summary>
    ''' <param name="strProductMenuFont">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: c6d892a6-e764-4d1d-b69c-82672c69fbd5, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function LikeParamProductMenuFont(ByVal strProductMenuFont As String) As SqlParameter
        ' Same wrapping as LikeParamProductMenuText: "A%" becomes "%A[%]%". The argument must not
        ' be Nothing.
        Return New SqlParameter() With {.ParameterName = "@ProductMenuFont", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductMenuFont) & "%"}
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="decProductMenuFontSize">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 4c106d6b-e956-4aee-bf4b-fc7457f5d1c3, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFontSize(ByVal decProductMenuFontSize As Decimal?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFontSize"
        spRet.SqlDbType = SqlDbType.Decimal
        ' A missing value is sent as DBNull.Value, the same rule as the other nullable helpers.
        If Not decProductMenuFontSize.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = decProductMenuFontSize
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuFontStyle">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 072bd6d3-1983-4f49-9ea5-02ced9d9d49e, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFontStyle(ByVal intProductMenuFontStyle As Integer?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFontStyle"
        spRet.SqlDbType = SqlDbType.Int
        If Not intProductMenuFontStyle.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = intProductMenuFontStyle
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuFontAlignment">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: 7121988d-baf3-428c-8121-ca33a421ddf0, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFontAlignment(ByVal intProductMenuFontAlignment As Integer?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFontAlignment"
        spRet.SqlDbType = SqlDbType.Int
        If Not intProductMenuFontAlignment.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = intProductMenuFontAlignment
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuFontColor">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: d7d97567-1627-42d5-a55c-c79fe0e0eba6, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFontColor(ByVal intProductMenuFontColor As Integer?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFontColor"
        spRet.SqlDbType = SqlDbType.Int
        If Not intProductMenuFontColor.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = intProductMenuFontColor
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="intProductMenuFontOutlineColor">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: efea1df7-b19a-4aa7-a582-7c1a7c00df0f, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuFontOutlineColor(ByVal intProductMenuFontOutlineColor As Integer?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuFontOutlineColor"
        spRet.SqlDbType = SqlDbType.Int
        If Not intProductMenuFontOutlineColor.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = intProductMenuFontOutlineColor
        End If
        Return spRet
    End Function

    ''' <summary>
    ''' Creates a new <see cref="SqlParameter"/> object used to pass in parameter values
    ''' of a particular data type.
    ''' </summary>
    ''' <param name="decProductMenuOutlineSize">The parameter value to use.</param>
    ''' <returns>A new <see cref="SqlParameter"/> object</returns>
    ''' <remarks></remarks>
    <CodeDescription("GenerateCode guid: a0b26cc1-799f-4627-8f06-a76053f1b2ad, tstamp: 2012-12-02 09:19")> _
     Friend Shared Function ParamProductMenuOutlineSize(ByVal decProductMenuOutlineSize As Decimal?) As SqlParameter
        Dim spRet As New SqlParameter()
        spRet.ParameterName = "@ProductMenuOutlineSize"
        spRet.SqlDbType = SqlDbType.Decimal
        If Not decProductMenuOutlineSize.HasValue Then
            spRet.Value = DBNull.Value
        Else
            spRet.Value = decProductMenuOutlineSize
        End If
        Return spRet
    End Function

#End Region

End Class
