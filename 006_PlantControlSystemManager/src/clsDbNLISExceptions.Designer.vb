Option Strict Off
Option Explicit On

Imports System

Partial Friend NotInheritable Class clsDbNLISExceptions

    Public Const FieldNamefldNLISExceptionID As String = "fldNLISExceptionID"
    Public Const FieldNamefldNLISExceptionType As String = "fldNLISExceptionType"
    Public Const FieldNamefldNLISExceptionNLISID As String = "fldNLISExceptionNLISID"
    Public Const FieldNamefldNLISExceptionRFID As String = "fldNLISExceptionRFID"
    Public Const FieldNamefldNLISExceptionStatusCode As String = "fldNLISExceptionStatusCode"
    Public Const FieldNamefldNLISExceptionProgramCode As String = "fldNLISExceptionProgramCode"
    Public Const FieldNamefldNLISExceptionDate As String = "fldNLISExceptionDate"

    ''' <summary>
    ''' This will insert only the editable fields into the database.
    ''' New autofields will be retrieved from the database and returned via the data row.
    ''' </summary>
    Friend Shared Overloads Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrNLISExceptions)

        Try
            Dim Sql As String = "INSERT INTO [NLISExceptions] ([fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate]) VALUES (@fldNLISExceptionType, @fldNLISExceptionNLISID, @fldNLISExceptionRFID, @fldNLISExceptionStatusCode, @fldNLISExceptionProgramCode, @fldNLISExceptionDate)"
            'create command object
            Using cmdInsert As New SqlClient.SqlCommand(Sql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionType)
                cmdInsert.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionNLISID)
                cmdInsert.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionRFID)
                cmdInsert.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionStatusCode)
                cmdInsert.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionProgramCode)
                cmdInsert.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow(FieldNamefldNLISExceptionDate)
                cmdInsert.ExecuteNonQuery()
            End Using
            Using cmdAutoIncrement As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdAutoIncrement.CommandTimeout = 30
                drRow(FieldNamefldNLISExceptionID) = cmdAutoIncrement.ExecuteScalar()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.InsertAutoKeys: Error inserting record to table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' This will insert all fields into the database.
    ''' The identity and identity logging must also be turned on.
    ''' </summary>
    Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrNLISExceptions)

        Try
            Dim Sql As String = "INSERT INTO [NLISExceptions] ([fldNLISExceptionID], [fldNLISExceptionType], [fldNLISExceptionNLISID], [fldNLISExceptionRFID], [fldNLISExceptionStatusCode], [fldNLISExceptionProgramCode], [fldNLISExceptionDate]) VALUES (@fldNLISExceptionID, @fldNLISExceptionType, @fldNLISExceptionNLISID, @fldNLISExceptionRFID, @fldNLISExceptionStatusCode, @fldNLISExceptionProgramCode, @fldNLISExceptionDate)"
            'create command object
            Using cmdInsert As New SqlClient.SqlCommand(Sql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 30
                cmdInsert.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISExceptionID)
                cmdInsert.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionType)
                cmdInsert.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionNLISID)
                cmdInsert.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionRFID)
                cmdInsert.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionStatusCode)
                cmdInsert.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionProgramCode)
                cmdInsert.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow(FieldNamefldNLISExceptionDate)
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Insert: Error inserting record to table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngfldNLISExceptionID As Long, ByVal strfldNLISExceptionType As String, ByVal strfldNLISExceptionNLISID As String, ByVal strfldNLISExceptionRFID As String, ByVal strfldNLISExceptionStatusCode As String, ByVal strfldNLISExceptionProgramCode As String, ByVal dtfldNLISExceptionDate As Date)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdUpdate As New SqlClient.SqlCommand(Sql, cnConnection)
                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                    cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                    cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                    cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                    cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                    cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                    cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal drRow As clsDrNLISExceptions)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdUpdate As New SqlClient.SqlCommand(Sql, cnConnection)
                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISExceptionID)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionType)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionNLISID)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionRFID)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionStatusCode)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionProgramCode)
                    cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow(FieldNamefldNLISExceptionDate)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Will only update the fields supplied.
    ''' Parameter names must match the database column name and start with an @.
    ''' When calling this function, prefix the column name with "fld", example:
    ''' clsDbNLISExceptions.Update(1, New SqlClient.SqlParameter("@fldNLISExceptionType", DBNull.Value), ...)
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldNLISExceptionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Build sql text, parameters are assumed to match field names.
        Dim Sql As String
        Dim strFields As New List(Of String) 'Holds the field names.
        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Add to fields names.
                strFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            Sql = "UPDATE [NLISExceptions] SET " & String.Join(", ", strFields.ToArray) & " WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdUpdate As New SqlClient.SqlCommand(Sql, cnConnection)
                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                    cmdUpdate.Parameters.AddRange(aspParams)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISExceptionID As Long, ByVal strfldNLISExceptionType As String, ByVal strfldNLISExceptionNLISID As String, ByVal strfldNLISExceptionRFID As String, ByVal strfldNLISExceptionStatusCode As String, ByVal strfldNLISExceptionProgramCode As String, ByVal dtfldNLISExceptionDate As Date)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrNLISExceptions)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISExceptionID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionType)
                cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionNLISID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionRFID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionStatusCode)
                cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionProgramCode)
                cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow(FieldNamefldNLISExceptionDate)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Will only update the fields supplied.
    ''' Parameter names must match the database column name and start with an @.
    ''' When calling this function, prefix the column name with "fld", example:
    ''' clsDbNLISExceptions.Update(scConnection, 1, New SqlClient.SqlParameter("@fldNLISExceptionType", DBNull.Value), ...)
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldNLISExceptionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Build sql text, parameters are assumed to match field names.
        Dim Sql As String
        Dim strFields As New List(Of String) 'Holds the field names.
        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Add to fields names.
                strFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            Sql = "UPDATE [NLISExceptions] SET " & String.Join(", ", strFields.ToArray) & " WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldNLISExceptionID As Long, ByVal strfldNLISExceptionType As String, ByVal strfldNLISExceptionNLISID As String, ByVal strfldNLISExceptionRFID As String, ByVal strfldNLISExceptionStatusCode As String, ByVal strfldNLISExceptionProgramCode As String, ByVal dtfldNLISExceptionDate As Date)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = strfldNLISExceptionType
                cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = strfldNLISExceptionNLISID
                cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = strfldNLISExceptionRFID
                cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = strfldNLISExceptionStatusCode
                cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = strfldNLISExceptionProgramCode
                cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = dtfldNLISExceptionDate
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrNLISExceptions)

        Try
            Dim Sql As String = "UPDATE [NLISExceptions] SET [fldNLISExceptionType] = @fldNLISExceptionType, [fldNLISExceptionNLISID] = @fldNLISExceptionNLISID, [fldNLISExceptionRFID] = @fldNLISExceptionRFID, [fldNLISExceptionStatusCode] = @fldNLISExceptionStatusCode, [fldNLISExceptionProgramCode] = @fldNLISExceptionProgramCode, [fldNLISExceptionDate] = @fldNLISExceptionDate WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = drRow(FieldNamefldNLISExceptionID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionType", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionType)
                cmdUpdate.Parameters.Add("@fldNLISExceptionNLISID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionNLISID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionRFID)
                cmdUpdate.Parameters.Add("@fldNLISExceptionStatusCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionStatusCode)
                cmdUpdate.Parameters.Add("@fldNLISExceptionProgramCode", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISExceptionProgramCode)
                cmdUpdate.Parameters.Add("@fldNLISExceptionDate", SqlDbType.DateTime).Value = drRow(FieldNamefldNLISExceptionDate)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Will only update the fields supplied.
    ''' Parameter names must match the database column name and start with an @.
    ''' When calling this function, prefix the column name with "fld", example:
    ''' clsDbNLISExceptions.Update(scConnection, stTransaction, 1, New SqlClient.SqlParameter("@fldNLISExceptionType", DBNull.Value), ...)
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldNLISExceptionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Build sql text, parameters are assumed to match field names.
        Dim Sql As String
        Dim strFields As New List(Of String) 'Holds the field names.
        Try
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                'Add to fields names.
                strFields.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            Sql = "UPDATE [NLISExceptions] SET " & String.Join(", ", strFields.ToArray) & " WHERE [fldNLISExceptionID] = @fldNLISExceptionID"
            Using cmdUpdate As New SqlClient.SqlCommand(Sql, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldNLISExceptionID", SqlDbType.BigInt).Value = lngfldNLISExceptionID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbNLISExceptions.Update: Error updating record in table ""NLISExceptions"": " & ex.Message, ex)
        End Try

    End Sub

End Class
