' Runs read-only SELECTs against the Supplier table on a connection and transaction the caller
' supplies, returning rows either in a typed clsDtSupplier table or in a clsDsSupplier data set
' under the table name "Supplier". Overloads taking a SqlParameter array turn each parameter name
' into a column test joined with AND. The Like variants use LIKE for string values, and fixed-key
' overloads filter on fldSupplierCode alone. Every Sort variant passes the caller's ORDER BY text
' through CheckSupplierOrderBy before the command is built. Failures surface as an
' ApplicationException wrapping the cause, except ThreadAbortException, which passes through
' unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbSupplier

#Region "Data Access Methods"

    ''' <summary>
    ''' Retrieve data from Supplier table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtSupplier

        ' The whole build-and-fill sequence sits inside this Try, so the name check below and any
        ' connection or server error leave the method the same way: wrapped in one
        ' ApplicationException whose InnerException holds the original.
        Try
            Dim strSQL As String
            ' Collects one condition per parameter, in the order the caller passed them; they are
            ' joined with AND further down.
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                ' Every parameter name must begin with "@", because the column name is derived by
                ' removing it; a name without it never reaches the server.
                If Not sp.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the generic Catch below wraps it
                    ' again: the caller sees an ApplicationException with the GetDataTable prefix
                    ' whose InnerException carries this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Trim("@"c) removes the marker from both ends, so "@fldSupplierName" yields
                    ' "[fldSupplierName] = @fldSupplierName". The column comes straight from the
                    ' parameter name, so it must match a Supplier column exactly; an unknown name
                    ' is not caught here and fails at the server instead.
                    aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' With no parameters the query has no WHERE clause and returns every supplier row. Two
            ' parameters, @fldSupplierCode and @fldSupplierActive, give " WHERE [fldSupplierCode]
            ' = @fldSupplierCode AND [fldSupplierActive] = @fldSupplierActive".
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' The table is created fresh for each call and handed to the caller, who owns
                    ' it; only the command and adapter are disposed by the Using blocks.
                    Dim dtSupplier As New clsDtSupplier
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards; when a transaction is passed, its connection is already open and
                    ' stays open.
                    daSelect.Fill(dtSupplier)
                    ' Returning from inside both Using blocks still disposes the adapter and the
                    ' command first; zero matching rows give an empty table, not Nothing.
                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            ' A ThreadAbortException is rethrown as it is rather than wrapped, so code further up
            ' still sees the abort by its own type.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the table name and the original message, so the
            ' caller has one exception type to catch and can still reach the cause through
            ' InnerException.
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve data using user-defined sort order from Supplier table
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtSupplier

        ' Follows GetDataTable step for step, adding an ORDER BY after the WHERE clause; the sort
        ' text is checked before any command is created.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' The WHERE clause must be appended before the ORDER BY, since SQL requires that
            ' order; with no parameters the statement goes straight from FROM [Supplier] to ORDER
            ' BY.
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Order data by user-defined sort order
            strSQL &= " ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dtSupplier As New clsDtSupplier
                    ' Rows arrive in the order given by the checked sort text; "fldSupplierName
                    ' DESC", for example, lists names in descending order.
                    daSelect.Fill(dtSupplier)
                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' CheckSupplierOrderBy's ArgumentException is caught here too, so an invalid sort
            ' order reaches the caller as an ApplicationException with the ArgumentException
            ' inside it.
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve data using Like operator from Supplier table
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtSupplier

        ' Same flow as GetDataTable, but each condition's operator depends on the runtime type of
        ' the parameter's value.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Only values whose type is String get LIKE, so wildcards such as % and _ must
                    ' already be in the value: "North%" matches every value starting with North,
                    ' while "North" without wildcards matches only that text. An Integer, Boolean
                    ' or DBNull value takes the equality branch below.
                    If TypeOf sp.Value Is String Then
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                    Else
                        ' Non-string values, DBNull.Value included, get "="; a DBNull compared
                        ' with = matches no rows under the server's usual ANSI_NULLS setting.
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            ' Conditions of both kinds are joined the same way, e.g. " WHERE [fldSupplierName]
            ' LIKE @fldSupplierName AND [fldSupplierActive] = @fldSupplierActive".
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dtSupplier As New clsDtSupplier
                    daSelect.Fill(dtSupplier)
                    ' An empty table comes back when no row matches the patterns.
                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' Uses the same GetDataTable message prefix as the other table-returning methods; the
            ' InnerException holds the original error.
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve data using Like operator and user-defined sort order from Supplier table
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDtSupplier

        ' Combines the per-type operator choice with the ORDER BY check; the WHERE clause is
        ' finished before the sort text is appended.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Same type test as GetDataTableLike: a String value such as "%Street%" for
                    ' @fldSupplierAddress gives a LIKE condition, anything else an equality test.
                    If TypeOf sp.Value Is String Then
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                    Else
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                    End If
                End If
            Next
            ' Even with no parameters the ORDER BY is still appended, so this can return every row
            ' in a chosen order.
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Order data by user-defined sort order
            strSQL &= " ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dtSupplier As New clsDtSupplier
                    daSelect.Fill(dtSupplier)
                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' An unacceptable sort order and a malformed parameter name both end here and leave as
            ' ApplicationException.
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve supplier list data from Supplier table
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String) As clsDtSupplier

        ' Unlike the parameter-array overloads, the filter column is fixed to fldSupplierCode and
        ' only the value comes from the caller, so there is no name check and no way to add
        ' further conditions.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
            "FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Set up WHERE clause parameter
                cmSelect.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dtSupplier As New clsDtSupplier
                    ' AddWithValue above infers the SQL type from the .NET String, and Fill then
                    ' loads whatever rows have that code.
                    daSelect.Fill(dtSupplier)

                    ' An unknown code returns an empty table rather than Nothing or an exception.
                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve supplier list data from Supplier table and sort data according to user-defined sort order
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String) As clsDtSupplier

        ' The ORDER BY text is concatenated into the same SQL literal, so CheckSupplierOrderBy
        ' runs while the statement is assembled and an invalid sort order throws before the
        ' command exists.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
            "FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Set up WHERE clause parameter
                cmSelect.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' Create DataAdapter and DataTable instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dtSupplier As New clsDtSupplier
                    ' The sort only changes the result when more than one row shares the requested
                    ' code.
                    daSelect.Fill(dtSupplier)

                    Return dtSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataTable: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve all data from Supplier table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSupplier

        ' Takes no filter at all: the statement has neither WHERE nor ORDER BY, so every Supplier
        ' row is loaded in whatever order the server returns.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    ' Fill with the name "Supplier" loads into the data set's table of that name,
                    ' adding one if the data set has none, so callers read the rows through that
                    ' table.
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped with a GetDataSet prefix, which the data-set variants in this file share.
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve and sort data according to user-defined sort order from Supplier table and sort data from Supplier table
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsSupplier

        ' Same as the unfiltered GetDataSet plus an ORDER BY; because the sort text is checked
        ' inside the string expression, a rejected order never produces a command.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], [fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], [fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], [fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier] ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    ' Rows arrive already sorted; "fldSupplierState, fldSupplierName" groups by
                    ' state and then orders names within each state.
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve data from Supplier table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        ' Builds the same equality-only WHERE clause as the parameter-array GetDataTable, but
        ' loads the rows into a data set.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Each parameter becomes an exact match; a string value is compared with =,
                    ' not LIKE, so "North%" here matches only a value containing that literal
                    ' text, percent sign included.
                    aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    ' Loaded under the table name "Supplier", as in the unfiltered GetDataSet.
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve and sort data according to user-defined sort order from Supplier table based on passed parameter values
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        ' Combines the equality WHERE clause with a checked ORDER BY and loads the result into a
        ' data set.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            ' An empty parameter array leaves out WHERE but keeps ORDER BY, giving the same rows
            ' as the unfiltered GetDataSetSort.
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Order data by user-defined sort order
            strSQL &= " ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve data from Supplier table based on passed parameter values using the comparison Like for strings. Other
    ''' data types will have equality tests applied.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else

                    ' The operator is chosen per parameter, so one call can mix a pattern on a
                    ' text column with an exact match on another, e.g. "[fldSupplierCity] LIKE
                    ' @fldSupplierCity AND [fldSupplierActive] = @fldSupplierActive".
                    If TypeOf sp.Value Is String Then
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                    Else
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                    End If

                End If
            Next
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve and sort data according to user-defined sort order from Supplier table based on passed parameter values
    ''' using the comparison Like for strings. Other data types will have equality tests applied.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsSupplier

        ' Runs the full sequence in order: name check, per-type operator, WHERE, then the checked
        ' ORDER BY, then a fill into a data set.
        Try
            Dim strSQL As String
            Dim aslCriteria As New List(Of String)

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] FROM [Supplier]"

            ' Build WHERE Clause statement
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else

                    ' A String value without wildcards still goes through LIKE; whether matching
                    ' ignores case then depends on the column's collation, just as for =.
                    If TypeOf sp.Value Is String Then
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                    Else
                        aslCriteria.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                    End If

                End If
            Next
            If aslCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(aslCriteria.ToArray, " AND ")
            End If

            ' Order data by user-defined sort order
            strSQL &= " ORDER BY " & CheckSupplierOrderBy(strOrderBy)

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Copy parameters to SQL instance
                cmSelect.Parameters.AddRange(aspParams)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier()
                    daSelect.Fill(dsSupplier, "Supplier")
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' Shares the GetDataSet message prefix; the InnerException tells which step failed.
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve supplier record from Supplier table
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String) As clsDsSupplier

        ' Fixed fldSupplierCode filter with a data-set result; the code is always bound as a
        ' parameter and never concatenated into the SQL text.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
            "FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Set up WHERE clause parameter
                cmSelect.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier
                    daSelect.Fill(dsSupplier, "Supplier")

                    ' Zero matching rows leave the "Supplier" table empty; the data set itself is
                    ' still returned.
                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSupplier.GetDataSet: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Retrieve supplier record from Supplier table
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldSupplierCode As String) As clsDsSupplier

        ' Runs the same query as the fixed-key GetDataSet and returns the same shape; only the
        ' method name in the error message differs.
        Try
            Dim strSQL As String

            ' Build SQL statement
            strSQL = "SELECT [fldSupplierCode], [fldSupplierName], [fldSupplierAddress], " & _
            "[fldSupplierCity], [fldSupplierPostCode], [fldSupplierTel], [fldSupplierFax], " & _
            "[fldSupplierEmail], [fldSupplierWeb], [fldSupplierABN], [fldSupplierContact1], " & _
            "[fldSupplierContact2], [fldSupplierActive], [fldSupplierState], [fldSupplierTerms] " & _
            "FROM [Supplier] WHERE [fldSupplierCode] = @fldSupplierCode"

            ' Create SQL instance
            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                cmSelect.CommandTimeout = 30

                ' Set up WHERE clause parameter
                cmSelect.Parameters.AddWithValue("@fldSupplierCode", strfldSupplierCode)

                ' Create DataAdapter and DataSet instances
                Using daSelect As New SqlDataAdapter(cmSelect)
                    Dim dsSupplier As New clsDsSupplier
                    daSelect.Fill(dsSupplier, "Supplier")

                    Return dsSupplier
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' Here the prefix reads GetRecord, so errors from this method can be told apart from
            ' those of GetDataSet.
            Throw New ApplicationException("clsDbSupplier.GetRecord: Error retrieving data from table ""Supplier"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Accept only a list of column names, each optionally followed by ASC or DESC, as a sort order
    ''' </summary>
    Private Shared Function CheckSupplierOrderBy(ByVal strOrderBy As String) As String

        ' One sort item: optional spaces, zero or more qualifier segments ending in a dot, a
        ' word-character name that may be bracketed, and an optional ASC or DESC after at least
        ' one space. "fldSupplierName DESC" and "[Supplier].[fldSupplierCode]" both match; quotes,
        ' semicolons, parentheses and inner spaces are not word characters, so a function call or
        ' a second statement cannot match. Each bracket is optional on its own, so
        ' "[fldSupplierName" also matches and fails only at the server.
        Const strItem As String = "\s*(\[?\w+\]?\.)*\[?\w+\]?(\s+(ASC|DESC))?\s*"

        ' The pattern is anchored at both ends and allows further items only after a comma, so the
        ' whole text must be such a list: "fldSupplierState, fldSupplierName ASC" passes, while an
        ' empty string, a trailing comma or Nothing throws. IgnoreCase lets asc and Desc through
        ' as well; names are not checked against the Supplier columns.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If

        ' The text is returned unchanged, whitespace and brackets included, so what the caller
        ' wrote is exactly what follows ORDER BY.
        Return strOrderBy

    End Function

#End Region

End Class
