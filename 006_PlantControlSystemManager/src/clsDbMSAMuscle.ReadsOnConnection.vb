' Reads rows of the SQL Server table MSAMuscle into three result shapes. The GetRecord functions
' return a clsDsMSAMuscle dataset and run without a transaction. The GetDataRow functions return
' only the first row, or Nothing if there is none. The GetDataTable functions return a whole
' clsDtMSAMuscle table. Filters come from a single code value or from a ParamArray of
' SqlParameters, where each parameter name also names its column and the conditions are joined
' with AND; the Like variants use LIKE for string values, and GetDataTableSort adds an ORDER BY
' that IsValidOrderBy checks first. The functions share no state: the caller owns the connection
' and any transaction, and each failure except a thread abort comes back as an
' ApplicationException that wraps the original error.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

    ''' <summary>
    ''' Returns the rows whose fldMSAMuscleCode equals the given code, placed in a new dataset under
    ''' the table name "MSAMuscle". If no row matches, the dataset still comes back with that table
    ''' empty, not Nothing. A Nothing code leaves the parameter without a value, which SQL Server
    ''' reports as not supplied, and that error is wrapped below. No transaction is attached, so
    ''' SqlClient refuses this command on a connection that has a pending local transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal strfldMSAMuscleCode As String) As clsDsMSAMuscle

        Dim strSQL As String

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection)
                ' When the thirty seconds run out, SqlClient throws, and the general handler below
                ' wraps that like any other failure.
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' Fill opens scConnection if it is closed and closes it again afterwards, but
                    ' leaves an already open connection open, so the caller keeps control of the
                    ' connection's lifetime.
                    GetRecord = New clsDsMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetRecord, "MSAMuscle")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort passes through without being turned into an
            ' ApplicationException by the general handler below.
            Throw

        Catch exp As System.Exception
            ' Any other failure, such as a closed server, a bad column or a timeout, becomes an
            ' ApplicationException whose message names this method and table and whose
            ' InnerException keeps the original error.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Builds its WHERE clause from the supplied parameters, using each parameter name without its
    ''' '@' as the column name and joining the conditions with AND. Called with no parameters, it
    ''' reads the whole table into the returned dataset.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"

            For Each spParam In aspParams
                ' This throw sits inside the Try, so the caller receives it wrapped by the general
                ' handler, with the GetRecord prefix in front of this text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, so "@fldMSAMuscleSEX" yields
                    ' "[fldMSAMuscleSEX] = @fldMSAMuscleSEX". The parameter name must therefore
                    ' match a column name exactly, or the server rejects the statement.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the where statment if we have one.
            If lstWhere.Count > 0 Then
                ' With parameters @fldMSAMuscleSEX and @fldMSAMuscleUMB, this appends " WHERE
                ' [fldMSAMuscleSEX] = @fldMSAMuscleSEX AND [fldMSAMuscleUMB] = @fldMSAMuscleUMB";
                ' with none, no WHERE is added and every row is read.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection)
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddRange(aspParams)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' A fresh dataset is made on each call, so results never mix with rows from an
                    ' earlier call.
                    GetRecord = New clsDsMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetRecord, "MSAMuscle")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message text is the same as in the code-based overload, so the two GetRecord
            ' overloads cannot be told apart from the message alone.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Works like the ParamArray GetRecord, except that string-valued parameters are compared with
    ''' LIKE instead of equality, which lets the caller match patterns.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMuscle

        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                Else
                    ' Only a value whose runtime type is String gets LIKE, so wildcards go in the
                    ' value itself: "AB%" on @fldMSAMuscleCode matches codes that begin with AB.
                    ' Numbers, dates, DBNull and Nothing fall through to the equality branch.
                    If TypeOf spParam.Value Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                    End If

                End If
            Next
            ' Add the where statment if we have one.
            If lstWhere.Count > 0 Then
                ' Mixed parameters join the same way, for example "[fldMSAMuscleCode] LIKE
                ' @fldMSAMuscleCode AND [fldMSAMuscleIndex] = @fldMSAMuscleIndex" for a string
                ' code and an integer index.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection)
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddRange(aspParams)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    GetRecordLike = New clsDsMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetRecordLike, "MSAMuscle")
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names GetRecord rather than GetRecordLike, so logs show both functions
            ' under one name.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetRecord: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Reads the entire table inside the caller's transaction and keeps only the first row. The
    ''' query has no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As clsDrMSAMuscle

        Dim strSQL As String

        ' Set up front so that an empty table leads to Nothing rather than an error.
        GetDataRow = Nothing

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The transaction passed in must belong to scConnection, or SqlClient rejects the
                ' command when it runs. Nothing is accepted only when the connection has no
                ' pending local transaction.
                scmdCommandObject.CommandTimeout = 30

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' Get the data.
                    Using dtDataTable As New clsDtMSAMuscle
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' Rows(0) is typed as DataRow, and Option Strict Off lets it convert
                            ' to clsDrMSAMuscle at run time. A failed conversion throws inside the
                            ' Try and is wrapped like any other error.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names this method and table and keeps the original error as
            ' InnerException.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Filters with the same name-to-column rule as the ParamArray GetRecord, but runs inside the
    ''' caller's transaction and returns the first matching row or Nothing. With no parameters, it
    ''' returns the first row of the whole table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAMuscle

        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim lstWhere As New List(Of String)

        GetDataRow = Nothing

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller sees it wrapped with the GetDataRow
                    ' prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the where statment if we have one.
            If lstWhere.Count > 0 Then
                ' Each extra parameter adds another AND condition, so every condition must hold
                ' for a row to match.
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddRange(aspParams)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' Get the data.
                    Using dtDataTable As New clsDtMSAMuscle
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' When several rows match, only the first returned is kept, and which
                            ' one that is depends on the server because there is no ORDER BY.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE rule of GetRecordLike with the first-row result of GetDataRow, inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                          ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAMuscle

        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim lstWhere As New List(Of String)

        GetDataRowLike = Nothing

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                Else
                    ' A String value, such as "%X" for codes ending in X, is matched with LIKE. A
                    ' non-string value, such as an Integer 5 for @fldMSAMuscleIndex, is matched
                    ' with equality.
                    If TypeOf spParam.Value Is String Then
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                     "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Add the where statment if we have one.
            If lstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddRange(aspParams)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' Get the data.
                    Using dtDataTable As New clsDtMSAMuscle
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first matching row comes back. Any others found by a broad
                            ' pattern are dropped when the table is disposed.
                            GetDataRowLike = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names GetDataRow rather than GetDataRowLike.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Finds the row with the given code inside the caller's transaction and returns it, or Nothing
    ''' if none matches. A Nothing code leaves the parameter without a value, which the server
    ''' rejects, and the handler wraps that error.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction, _
                                      ByVal strfldMSAMuscleCode As String) As clsDrMSAMuscle

        Dim strSQL As String

        GetDataRow = Nothing

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The transaction passed in must belong to scConnection, or SqlClient refuses to
                ' run the command.
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' Get the data.
                    Using dtDataTable As New clsDtMSAMuscle
                        sdaDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' If more than one row carries the code, only the first returned is
                            ' kept.
                            GetDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataRow: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row of the table inside the caller's transaction, in whatever order the server
    ''' produces.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDtMSAMuscle

        Dim strSQL As String

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommandObject.CommandTimeout = 30

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' A new, empty table is made each call. It stays empty if the table has no
                    ' rows, so callers get an object rather than Nothing.
                    GetDataTable = New clsDtMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names this method and table, and the original error stays available as
            ' InnerException.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy, which is inserted straight into the SQL text rather
    ''' than sent as a parameter. A value such as "fldMSAMuscleIndex DESC, fldMSAMuscleCode" sorts
    ''' by index descending, then by code.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal stTransaction As SqlTransaction) As clsDtMSAMuscle

        Dim strSQL As String

        Try
            ' Only allow column names with an optional direction in the sort clause.
            If Not IsValidOrderBy(strOrderBy) Then
                ' Because this throw sits inside the Try, the caller receives it wrapped by the
                ' general handler below, with the original message as inner text.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle] " & _
                     "ORDER BY " & _
                     strOrderBy

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommandObject.CommandTimeout = 30

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    GetDataTableSort = New clsDtMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names GetDataTable, not GetDataTableSort, so its log lines look the same
            ' as those from the unsorted read.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Accepts only a comma-separated list of column names, each followed by an optional ASC or
    ''' DESC. For "fldMSAMuscleSEX desc, [fldMSAMuscleIndex]", the first part gives the words
    ''' fldMSAMuscleSEX and desc, which pass; the second gives [fldMSAMuscleIndex] alone, which
    ''' passes, so the function returns True.
    ''' </summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        ' A Nothing sort text would fail at Split, so it is refused here instead.
        If strOrderBy Is Nothing Then Return False

        ' An empty string, or a trailing comma as in "fldMSAMuscleCode,", produces an empty part
        ' with no words, which the next check rejects.
        For Each strPart As String In strOrderBy.Split(","c)
            Dim astrWords() As String = strPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A part with three words, such as "fldMSAMuscleCode DESC X", returns False, and so
            ' does an empty part.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Return False
            ' Each bracket is optional on its own, and only letters may follow the prefix. The
            ' check covers the shape of the name only, so a name like fldMSAMuscleFoo passes here
            ' and is rejected later by the server, which the handler in GetDataTableSort then
            ' wraps.
            If Not System.Text.RegularExpressions.Regex.IsMatch(astrWords(0), "^\[?fldMSAMuscle[A-Za-z]+\]?$") Then Return False
            ' The direction is checked in any letter case, so "desc" and "Desc" both pass.
            If astrWords.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(astrWords(1).ToUpperInvariant) Then Return False
        Next

        ' Reached only when every part has passed all three checks.
        Return True

    End Function

    ''' <summary>
    ''' Filters with the same name-to-column equality rule as the ParamArray GetRecord, inside the
    ''' caller's transaction, and returns all matching rows in a new table. With no parameters, it
    ''' gives the same result as the unfiltered GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAMuscle

        Dim strSQL As String
        Dim spParam As SqlParameter
        Dim lstWhere As New List(Of String)

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], " & _
                     "[fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], " & _
                     "[fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], " & _
                     "[fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], " & _
                     "[fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], " & _
                     "[fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], " & _
                     "[fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] " & _
                     "FROM [MSAMuscle]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the caller receives it wrapped with the
                    ' GetDataTable prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                                                   spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & _
                                 "] = " & spParam.ParameterName)
                End If
            Next
            ' Add the where statment if we have one.
            If lstWhere.Count > 0 Then
                ' For a single parameter @fldMSAMuscleHGPC, this adds " WHERE [fldMSAMuscleHGPC] =
                ' @fldMSAMuscleHGPC".
                strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Setup the command object.
            Using scmdCommandObject As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommandObject.CommandTimeout = 30

                ' Add the parameters.
                scmdCommandObject.Parameters.AddRange(aspParams)

                ' Setup the data adapter.
                Using sdaDataAdapter As New SqlDataAdapter(scmdCommandObject)

                    ' The table is empty, not Nothing, when no row matches.
                    GetDataTable = New clsDtMSAMuscle

                    ' Get the data.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch exp As System.Exception
            ' The message names this method and table and keeps the original error as
            ' InnerException.
            Throw New System.ApplicationException("clsDbMSAMuscle.GetDataTable: Error retrieving data from table ""MSAMuscle"": " & exp.Message, exp)
        End Try

    End Function

End Class
