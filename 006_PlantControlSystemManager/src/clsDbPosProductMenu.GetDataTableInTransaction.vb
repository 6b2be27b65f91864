Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosProductMenu

#Region " ===== Methods ===== "

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction,
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

        ' This method filters by exact equality on every parameter passed. Only parameter names
        ' shape the SQL text; the values are sent as parameters.
        Dim dt As clsDtPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' Each parameter name is used both as the column name and as the placeholder.
                ' "@ProductMenuPage" becomes "[ProductMenuPage] = @ProductMenuPage", so a name
                ' that is not a column of PosProductMenu fails at the server. Trim removes every
                ' '@' at both ends, so "@@ProductMenuPage" yields the same bracketed column. The
                ' check runs for every parameter before any SQL is sent, so one bad name aborts
                ' the whole call.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            Next

            ' An empty parameter array adds no WHERE clause, so every row is returned.
            If strCriteria.Count > 0 Then
                ' Criteria are joined with AND. Parameters "@ProductMenuPage" and
                ' "@ProductMenuText" give "WHERE [ProductMenuPage] = @ProductMenuPage AND
                ' [ProductMenuText] = @ProductMenuText". The order of the parameters changes only
                ' the text, not the rows.
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                ' The value is in seconds and equals the SqlCommand default. A longer-running
                ' query fails with a timeout that is wrapped like any other error.
                scCmd.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection at a time, and it
                ' stays attached to this command's collection after the command is disposed.
                ' Passing the same parameter objects into a second call therefore throws
                ' ArgumentException, which is wrapped below, so callers need fresh SqlParameter
                ' instances for each call.
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the datatable from adapter
                    '
                    dt = New clsDtPosProductMenu
                    ' Fill matches result columns to the typed table's columns by name, so the
                    ' SELECT list must keep those names. A column the typed table lacks is added
                    ' as an extra untyped column, which is the default MissingSchemaAction.Add.
                    ' When no rows match, the table comes back empty, not Nothing.
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            ' Every other failure is rethrown as ApplicationException with the original as
            ' InnerException. This covers the '@' name check above, a bad sort clause and server
            ' errors. The ThreadAbortException handler runs first, so an abort propagates
            ' unchanged instead of being wrapped. The prefix reads "GetDataTable" for every
            ' typed-table overload; the inner exception's stack trace names the method that
            ' actually failed.
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        ' This line is reached only when Fill completed, since every failure path throws, so dt is
        ' always assigned here.
        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String,
                                                 ByVal scConnection As SqlConnection,
                                                 ByVal stTransaction As SqlTransaction,
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

        ' This method filters the same way as the ParamArray GetDataTable, plus a caller-supplied
        ' ORDER BY checked by ValidateOrderBy.
        Dim dt As clsDtPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' This runs after the WHERE clause is built, because ORDER BY must follow WHERE in the
            ' statement. It also runs before the command exists, so a bad sort clause throws
            ' without any round trip.
            ValidateOrderBy(strOrderBy)
            ' strOrderBy goes into the statement as raw SQL text, not as a parameter, because
            ' column names cannot be bound as parameters. ValidateOrderBy is the only check on it.
            ' "ProductMenuPage, ProductMenuYPos DESC" gives "... ORDER BY ProductMenuPage,
            ' ProductMenuYPos DESC".
            strQuery = strQuery + " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the datatable from adapter
                    '
                    dt = New clsDtPosProductMenu
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            ' The prefix says "GetDataTable" here as well; the inner exception identifies
            ' GetDataTableSort.
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection,
                                            ByVal stTransaction As SqlTransaction,
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

        ' String values are matched with LIKE and all other values with equality. Otherwise it
        ' works like the ParamArray GetDataTable.
        Dim dt As clsDtPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                '
                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                '
                If TypeOf (sp.Value) Is String Then
                    ' String values are compared with LIKE, and the caller supplies any wildcards.
                    ' "Cola%" matches text starting with "Cola", while a value with no wildcard
                    ' behaves as an equality test. '%', '_' and '[' are pattern characters in the
                    ' value, so matching them literally needs escaping such as "[%]".
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
                Else
                    ' Every value that is not a String uses equality. TypeOf gives False for
                    ' Nothing and DBNull.Value, so those also land here, as does a Guid or a
                    ' number.
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
                End If

            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the datatable from adapter
                    '
                    dt = New clsDtPosProductMenu
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String,
                                                     ByVal scConnection As SqlConnection,
                                                     ByVal stTransaction As SqlTransaction,
                                                     ByVal ParamArray aspParams() As SqlParameter) As clsDtPosProductMenu

        ' This combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
        ' GetDataTableSort.
        Dim dt As clsDtPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                '
                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                '
                If TypeOf (sp.Value) Is String Then
                    ' This is the same LIKE rule as GetDataTableLike: the caller puts the
                    ' wildcards in the value.
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
                Else
                    ' Nothing, DBNull.Value and any other non-String value fall through to
                    ' equality.
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
                End If

            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' This is validated after the WHERE clause so that ORDER BY ends the statement; a bad
            ' clause still throws before the command is created.
            ValidateOrderBy(strOrderBy)
            strQuery = strQuery + " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the datatable from adapter
                    '
                    dt = New clsDtPosProductMenu
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="guidProductMenuGuid">Query parameter</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection,
                                        ByVal stTransaction As SqlTransaction,
                                        ByVal guidProductMenuGuid As Guid) As clsDtPosProductMenu

        ' The only filter is ProductMenuGuid, and the query text is a compile-time constant. A
        ' call with a Guid argument resolves here rather than to the ParamArray overload, because
        ' a Guid is not a SqlParameter.
        Dim dt As clsDtPosProductMenu
        Try

            Const strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" +
                    " FROM [PosProductMenu]" +
                    " WHERE [ProductMenuGuid] = @ProductMenuGuid"

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            '       It is automatically opened for you, and if it was closed, it will be closed 
            '       when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, so the comparison
                ' needs no string conversion. The parameter is created here, so the
                ' single-collection rule of the ParamArray overloads does not apply to callers.
                scCmd.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                Using daTable As New SqlDataAdapter(scCmd)
                    ' Fill the datatable from adapter
                    dt = New clsDtPosProductMenu
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDtPosProductMenu object containing the requested data. For optimization, the
    ''' Fill() method of the SqlDataAdapter is called directly with the allocated, typed DataTable as a
    ''' parameter. This eliminates the need to copy the data from an untyped DataTable to the strongly
    ''' typed DataTable. This is convenient if updates are not needed and the return value is simply
    ''' passed through to the calling method, which is normally the case for Visual Basic components
    ''' called by the web server code in a simple tiered architecture.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="guidProductMenuGuid">Query parameter</param>
    ''' <returns>Returns a clsDtPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String,
                                                 ByVal scConnection As SqlConnection,
                                                 ByVal stTransaction As SqlTransaction,
                                                 ByVal guidProductMenuGuid As Guid) As clsDtPosProductMenu

        ' This filters on ProductMenuGuid only and adds a validated ORDER BY.
        Dim dt As clsDtPosProductMenu
        Try

            ' This is validated before the query string is built, so a bad clause throws before
            ' any SQL is composed.
            ValidateOrderBy(strOrderBy)
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" +
                    " FROM [PosProductMenu]" +
                    " WHERE [ProductMenuGuid] = @ProductMenuGuid" +
                    " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            '       It is automatically opened for you, and if it was closed, it will be closed 
            '       when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                ' This is the same UniqueIdentifier binding as the unsorted Guid overload.
                scCmd.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                Using daTable As New SqlDataAdapter(scCmd)
                    ' Fill the datatable from adapter
                    dt = New clsDtPosProductMenu
                    daTable.Fill(dt)
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataTable: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return dt

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction) As clsDsPosProductMenu

        ' With no filter, this returns every row of PosProductMenu. A call with only a connection
        ' and a transaction binds to this overload rather than the ParamArray one, because Visual
        ' Basic prefers a candidate that needs no ParamArray expansion. Both give the same rows.
        Dim ds As clsDsPosProductMenu
        Try

            Const strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" +
                    " FROM [PosProductMenu]"

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            '       It is automatically opened for you, and if it was closed, it will be closed 
            '       when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(scCmd)
                    ' Fill the dataset from adapter
                    ds = New clsDsPosProductMenu
                    ' The source table name maps the result into the data set table with that
                    ' name. If clsDsPosProductMenu had no table called "PosProductMenu", Fill
                    ' would add a new untyped table and leave the typed one empty.
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            ' The prefix reads "GetDataSet" for every data-set overload; the inner exception's
            ' stack trace names the failing method.
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        ' This line is reached only after a successful Fill, so ds is always assigned here.
        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String,
                                               ByVal scConnection As SqlConnection,
                                               ByVal stTransaction As SqlTransaction) As clsDsPosProductMenu

        ' This returns every row, sorted by the validated caller-supplied clause.
        Dim ds As clsDsPosProductMenu
        Try

            ' This runs before the query is built; an empty or Nothing clause still passes and
            ' leaves the rows unsorted.
            ValidateOrderBy(strOrderBy)
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" +
                    " FROM [PosProductMenu]" +
                    " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            '       It is automatically opened for you, and if it was closed, it will be closed 
            '       when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                Using daTable As New SqlDataAdapter(scCmd)
                    ' Fill the dataset from adapter
                    ds = New clsDsPosProductMenu
                    ' The table name must match the typed table in clsDsPosProductMenu, as in
                    ' GetDataSet.
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu

        ' This uses the same equality filtering as the ParamArray GetDataTable, but fills the
        ' typed data set.
        Dim ds As clsDsPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    ' The failure is wrapped below, so the caller sees the retrieval prefix
                    ' followed by this message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                ' The same ownership rule as in GetDataTable applies: each parameter object can be
                ' added to only one command.
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the dataset from adapter
                    '
                    ds = New clsDsPosProductMenu
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String,
                                               ByVal scConnection As SqlConnection,
                                               ByVal stTransaction As SqlTransaction,
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu

        ' This combines equality filtering with a validated ORDER BY into the typed data set.
        Dim ds As clsDsPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' This comes after WHERE so that ORDER BY closes the statement.
            ValidateOrderBy(strOrderBy)
            strQuery = strQuery + " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the dataset from adapter
                    '
                    ds = New clsDsPosProductMenu
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection,
                                          ByVal stTransaction As SqlTransaction,
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu

        ' String values are matched with LIKE and all other values with equality, and the result
        ' fills the typed data set.
        Dim ds As clsDsPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                '
                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                '
                If TypeOf (sp.Value) Is String Then
                    ' The caller supplies the wildcards; a String value without them acts as
                    ' equality.
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
                Else
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
                End If

            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the dataset from adapter
                    '
                    ds = New clsDsPosProductMenu
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by. Use when you need to control the sort order from the
    ''' business tier. This allows easy sorting by column captions, such as in a DataGrid. Default sort
    ''' order is ascending; If strOrderBy contains DESC as a suffix, the sort order will be
    ''' descending.</param>
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="aspParams">SqlParameters array</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String,
                                                   ByVal scConnection As SqlConnection,
                                                   ByVal stTransaction As SqlTransaction,
                                                   ByVal ParamArray aspParams() As SqlParameter) As clsDsPosProductMenu

        ' This combines the LIKE filtering with a validated ORDER BY, returning the typed data
        ' set.
        Dim ds As clsDsPosProductMenu
        Try

            '
            ' Build the query
            '
            Dim strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize] FROM [PosProductMenu]"
            Dim strCriteria As New List(Of String)
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + sp.ParameterName)
                End If

                '
                ' Append to the query string.
                ' Since sp.ParameterName is used to build the query string and the name is forced
                ' to have a leading '@' in the parameter collection, there is no possibility of
                ' Sql injection.
                ' CodeQualityAnalysis: Ignore possible Sql injection warning. Parameter name is forced
                ' to have a leading '@' in the IF block just above.
                ' AvoidConcatenatingSqlStrings
                '
                If TypeOf (sp.Value) Is String Then
                    ' This follows the same LIKE rule as GetDataSetLike.
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] LIKE " + sp.ParameterName)
                Else
                    strCriteria.Add("[" + sp.ParameterName.Trim("@"c) + "] = " + sp.ParameterName)
                End If

            Next

            If strCriteria.Count > 0 Then
                strQuery = strQuery + " WHERE " + Join(strCriteria.ToArray, " AND ")
            End If

            ' This runs after the criteria loop, so a bad '@' name is reported before a bad sort
            ' clause.
            ValidateOrderBy(strOrderBy)
            strQuery = strQuery + " ORDER BY " + OrderByTerm(strOrderBy)

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            ' It is automatically opened for you, and if it was closed, it will be closed 
            ' when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using daTable As New SqlDataAdapter(scCmd)
                    '
                    ' Fill the dataset from adapter
                    '
                    ds = New clsDsPosProductMenu
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves a clsDsPosProductMenu object containing the requested data.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="scConnection">Database connection</param>
    ''' <param name="stTransaction">Database transaction (must be Nothing in current implementation, as
    ''' manager does not have a transaction token.)</param>
    ''' <param name="guidProductMenuGuid">Query parameter</param>
    ''' <returns>Returns a clsDsPosProductMenu object containing the requested data.</returns>
    ''' -------------------------------------------------------------------------------------------------
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection,
                                      ByVal stTransaction As SqlTransaction,
                                      ByVal guidProductMenuGuid As Guid) As clsDsPosProductMenu

        ' This filters on ProductMenuGuid only and fills the typed data set; a Guid argument
        ' selects this overload over the ParamArray one.
        Dim ds As clsDsPosProductMenu
        Try

            Const strQuery As String = "SELECT [ProductMenuGuid], [ProductMenuParentGuid], [ProductMenuPage], [ProductMenuXPos], [ProductMenuYPos], [ProductMenuWidth], [ProductMenuHeight], [ProductMenuText], [ProductMenuImage], [ProductMenuProductCode], [ProductMenuFont], [ProductMenuFontSize], [ProductMenuFontStyle], [ProductMenuFontAlignment], [ProductMenuFontColor], [ProductMenuFontOutlineColor], [ProductMenuOutlineSize]" +
                    " FROM [PosProductMenu]" +
                    " WHERE [ProductMenuGuid] = @ProductMenuGuid"

            ' Open the database and retrieve the data. 
            ' NOTE: When using the SqlDataAdapter, you don't need to explicitly open the connection. 
            '       It is automatically opened for you, and if it was closed, it will be closed 
            '       when the fill operation completes.
            Using scCmd As New SqlCommand(strQuery, scConnection, stTransaction)
                scCmd.CommandTimeout = 30
                ' The parameter is created here with a type inferred from the Guid, so callers
                ' pass no SqlParameter objects.
                scCmd.Parameters.AddWithValue("@ProductMenuGuid", guidProductMenuGuid)
                Using daTable As New SqlDataAdapter(scCmd)
                    ' Fill the dataset from adapter
                    ds = New clsDsPosProductMenu
                    ' The table name must match the typed table name or the rows land in a new
                    ' untyped table.
                    daTable.Fill(ds, "PosProductMenu")
                End Using
            End Using

        Catch thrdEx As System.Threading.ThreadAbortException
            ' Ignore because this is just Response.End called in template code
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosProductMenu.GetDataSet: Error retrieving data from table ""PosProductMenu"": " + ex.Message, ex)
        End Try

        Return ds

    End Function

    ''' -------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Rejects a sort clause that holds anything but column names, brackets, dots, commas and spaces.
    ''' </summary>
    ''' -------------------------------------------------------------------------------------------------
    ''' <param name="strOrderBy">Fields to sort by</param>
    ''' -------------------------------------------------------------------------------------------------
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' A Nothing value returns here unchecked, and an empty string gets through the loop
        ' because it has no characters.
        If strOrderBy Is Nothing Then Return
        For Each ch As Char In strOrderBy
            ' Only letters, digits, underscore, square brackets, comma, space and dot pass.
            ' Char.IsLetterOrDigit also accepts non-ASCII letters and digits. Semicolons, quotes,
            ' hyphens and parentheses are rejected, so the clause can hold no statement separator,
            ' string literal, comment marker or function call. For example "[ProductMenuPage],
            ' ProductMenuYPos DESC" passes, while "ProductMenuPage;" throws on the semicolon.
            If Not (Char.IsLetterOrDigit(ch) OrElse "_[], .".IndexOf(ch) >= 0) Then
                ' Column names are not checked against the table. A well-formed but unknown name
                ' passes here and fails only when the command runs.
                Throw New ApplicationException("Invalid character in sort order: " + strOrderBy)
            End If
        Next
        ' The clause must be a comma-separated list of column names, each optionally followed by
        ' ASC or DESC, so no further keywords can follow a name.
        Dim strName As String = "(?:\[[^\[\]]+\]|\w+)(?:\.(?:\[[^\[\]]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        If Not Regex.IsMatch(strOrderBy, "^\s*(?:" + strName + "(?:\s*,\s*" + strName + ")*)?\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort order: " + strOrderBy)
        End If
    End Sub

#End Region

End Class
