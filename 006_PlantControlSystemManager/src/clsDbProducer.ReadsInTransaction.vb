' Reads rows of the Producer table through a SqlConnection and SqlTransaction supplied by the
' caller, and returns them in a new clsDtProducer table or clsDsProducer DataSet. Each method uses
' one of three query shapes: the whole table, a single fldProducerID, or a filter built from a
' ParamArray of SqlParameters whose names, with the @ removed, give the column names. The Like
' variants compare string values with LIKE and the other filter variants use =, while the Sort
' variants append an ORDER BY built by SafeOrderBy. Every method then takes the same path: compose
' a SELECT over the same fixed list of 21 columns, run it once with a 30-second timeout inside the
' caller's transaction, fill the result with a SqlDataAdapter, and rethrow failures as
' ApplicationException while letting thread aborts pass. Nothing here commits, rolls back or
' disposes the connection or transaction, so that stays with the caller.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProducer

#Region " Public Overloads Shared Function GetDataTableLike(ByVal strSuburb As String, ByVal strState As String, ByVal strPostCode As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtProducer "

    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            ' Holds one condition per parameter, in the order the parameters were given. Its count
            ' decides further down whether a WHERE clause is written at all.
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so the general catch below wraps it
                    ' again. The caller therefore sees an ApplicationException whose
                    ' InnerException carries this message. The @ is required because the column
                    ' name is the parameter name with the @ stripped, and the command text refers
                    ' to the value by the full @name.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's DbType:
                ' a String gets LIKE, while numbers, dates, Booleans and DBNull get =. Trim("@"c)
                ' strips @ from both ends, so "@fldProducerCode" becomes the column
                ' [fldProducerCode]. Parameter names must therefore match Producer column names.
                ' Under the usual ANSI_NULLS setting, a DBNull value compared with = matches no
                ' rows.
                If TypeOf asp.Value Is String Then
                    'Account for like search on strings
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    'Standard criteria
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                ' With one condition no AND appears. With two or more conditions, each one is
                ' separated by " AND ", so a row is returned only if every condition holds.
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            ' The command is bound to the caller's transaction. When the connection has an open
            ' local transaction, SqlClient requires each command on it to carry that transaction,
            ' and doing so also lets the read see rows changed earlier in the same transaction.
            ' The Using blocks dispose only the command and the adapter.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query that runs longer raises a SqlException, which
                ' the general catch then wraps.
                scCommand.CommandTimeout = 30
                ' The parameter objects used to write the WHERE text are the ones attached here,
                ' so each @name in the text has a value. A SqlParameter can belong to only one
                ' parameter collection at a time, so a parameter object that is already attached
                ' to another command cannot be passed in.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill runs the query and adds the rows to the new table. It opens a closed
                ' connection and closes it again afterwards, but leaves an open connection open.
                ' The function name acts as the return variable; if Fill throws, nothing is
                ' returned and the error is wrapped below.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataTable
                    GetDataTableLike = New clsDtProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            ' Every other failure, including the parameter-name check above, is rethrown as an
            ' ApplicationException with a fixed prefix, and the original exception is kept as
            ' InnerException. The ThreadAbortException catch must stay before this one; otherwise
            ' a thread abort would be wrapped here instead of passing through unchanged.
            Throw New ApplicationException( _
                "clsDbProducer.GetDataTable: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter rules as GetDataTableLike and then appends an ORDER BY made by
    ''' SafeOrderBy from strOrderBy. ORDER BY is written whatever the number of parameters, so the
    ''' SafeOrderBy text always ends the statement. For example, no parameters give "SELECT ... FROM
    ''' [Producer] ORDER BY " followed by that text.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDtProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If
                ' As in GetDataTableLike, only a String value switches a condition to LIKE.
                If TypeOf asp.Value Is String Then
                    'Acclount for like search on strings
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    'Standard criteria
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                ' The WHERE clause has to be in place before the ORDER BY added next, because SQL
                ' requires WHERE to come first.
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            'Add SORT ORDER
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataTable
                    GetDataTableLikeSort = New clsDtProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataTable: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDtProducer "

    ''' <summary>
    ''' Returns the Producer rows whose fldProducerID equals lngfldProducerID as a new table. An ID
    ''' with no match returns an empty table rather than raising an error, so callers must check the
    ''' row count before reading rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As _
     System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDtProducer
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which SqlClient maps to
                ' bigint. The ID travels as a parameter value and is never pasted into the command
                ' text.
                scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataTable
                    GetDataTable = New clsDtProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataTable: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Performs the same single-ID lookup as GetDataTable and appends the SafeOrderBy result as
    ''' ORDER BY after the ID condition. Here strOrderBy comes first in the argument list, unlike in
    ''' the unsorted version.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As _
     System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDtProducer
        Try
            Dim strSQL As String

            ' Only the sort text is concatenated into the statement; the ID is still sent as
            ' @fldProducerID.
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataTable
                    GetDataTableSort = New clsDtProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataTable: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsProducer "

    ''' <summary>
    ''' Reads the whole Producer table, with no filter, into a new clsDsProducer. A call with only a
    ''' connection and a transaction lands here rather than in the ParamArray overload, because
    ''' Visual Basic prefers the overload that needs no ParamArray expansion.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsProducer
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Fill with the name "Producer" loads the rows into the DataSet table of that
                ' name. If the DataSet has no such table, Fill adds one, so this name must match
                ' the table that callers read from.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSet = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSet, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Reads the whole table in the order given by SafeOrderBy(strOrderBy). With no WHERE clause,
    ''' the ORDER BY follows FROM directly.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsProducer
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSetSort = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSetSort, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer "

    ''' <summary>
    ''' Filters like GetDataTableLike, but uses = for every value, strings included. A string must
    ''' therefore equal the column value, and % has no wildcard meaning. Passing an explicit empty
    ''' array reaches this overload and returns every row, whereas a call with no parameter
    ''' arguments goes to the two-argument overload above.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    ' Because this throw is inside the Try, it reaches the caller as an
                    ' ApplicationException whose InnerException holds this message.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If

                'Standard criteria
                asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                ' For example, @fldProducerCode = "ABC" gives "WHERE [fldProducerCode] =
                ' @fldProducerCode".
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSet = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSet, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the equality filter of the GetDataSet ParamArray overload with an ORDER BY from
    ''' SafeOrderBy, and returns the rows in the "Producer" table of a new clsDsProducer.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If

                'Standard criteria
                asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                ' The WHERE clause must be complete before the ORDER BY is appended on the next
                ' step.
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            'Add SORT ORDER
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSetSort = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSetSort, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Works as the DataSet counterpart of GetDataTableLike. String values use LIKE with wildcards
    ''' supplied by the caller, other values use =, all conditions are joined with AND, and the rows
    ''' go into the "Producer" table of a new clsDsProducer.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If
                ' A string with no wildcard, such as "ABC", still goes through LIKE and selects
                ' the same rows as = would, except that _ and [ ] inside the value act as pattern
                ' characters.
                If TypeOf asp.Value Is String Then
                    'Account for like search on strings
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    'Standard criteria
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSetLike = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSetLike, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE filter of GetDataSetLike and then an ORDER BY from SafeOrderBy. As in the
    ''' other Sort variants, strOrderBy comes before the connection in the argument list.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If
                If TypeOf asp.Value Is String Then
                    'Acclount for like search on strings
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] LIKE " & asp.ParameterName)
                Else
                    'Standard criteria
                    asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
                End If
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                ' The criteria are joined before the sort clause so that WHERE precedes ORDER BY
                ' in the finished statement.
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            'Add SORT ORDER
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSetLikeSort = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSetLikeSort, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDsProducer "

    ''' <summary>
    ''' Looks up a single ID and returns a DataSet rather than a table. A Long argument is not a
    ''' SqlParameter, so a call that passes an ID picks this overload and not the ParamArray one.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As _
     System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDsProducer
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The value is sent as a bigint parameter inferred from the Long, so the statement
                ' text stays the same for every ID.
                scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetDataSet = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetDataSet, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetDataSet: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDsProducer "

    ''' <summary>
    ''' Runs the same query into the same kind of result as the ID overload of GetDataSet; only the
    ''' prefix of the error message differs. An unknown ID yields a "Producer" table with no rows
    ''' rather than an error.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As _
     System.Data.SqlClient.SqlTransaction, ByVal lngfldProducerID As long) As clsDsProducer
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer] WHERE [fldProducerID] = @fldProducerID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProducerID", lngfldProducerID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetRecord = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetRecord, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetRecord: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Public Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer "

    ''' <summary>
    ''' Builds an equality filter from the parameters, as in the ParamArray overload of GetDataSet;
    ''' strings are never matched with LIKE here. Each added parameter narrows the result further,
    ''' because all conditions must hold.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProducer
        Try
            Dim strSQL As String
            Dim asp As System.Data.SqlClient.SqlParameter
            Dim asCriteria As New List(Of String)

            'Compose the Basic SQL Statement
            strSQL = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], [fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt] FROM [Producer]"

            'Add passed parameters
            For Each asp In aspParams
                'Make sure each parameter starts with @, if not throw an error
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        asp.ParameterName)
                End If

                'Standard criteria
                asCriteria.Add("[" & asp.ParameterName.Trim(CChar("@")) & "] = " & asp.ParameterName)
            Next
            'Add WHERE Clause (if criteria was passed)
            If asCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The names written into the WHERE clause and the parameters attached here come
                ' from the same objects, so each @name in the text has a matching value when the
                ' query runs.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Create Typed DataSet
                    GetRecord = New clsDsProducer
                    'Fill Table Values
                    sdaAdapter.Fill(GetRecord, "Producer")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            'Do Nothing, Thread Abort
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbProducer.GetRecord: " & _
                "Error retrieving data from table ""Producer"": " & _
                ex.Message, ex)
        End Try
    End Function

#End Region

End Class
