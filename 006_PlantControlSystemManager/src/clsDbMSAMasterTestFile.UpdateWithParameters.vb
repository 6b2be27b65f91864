' Sets columns of the MSAMasterTestFile table from named SQL parameters, each name without its @
' being the column it sets; with no WHERE clause, every row is updated.
Imports System.Threading
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    Friend Shared Sub Update(ByVal ParamArray aspParams As SqlParameter())
        Dim strSQL As String
        Dim lsFields As New List(Of String)

        Try

            ' Build the fields list & check the parameter names
            For Each oParam In aspParams
                ' This error is caught below and wrapped again like any other failure.
                If oParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' For example, @Status yields [Status] = @Status; no parameters leaves "SET "
                ' empty, so the SQL fails and surfaces wrapped.
                lsFields.Add("[" & oParam.ParameterName.TrimStart("@"c) & "] = " & oParam.ParameterName)
            Next

            strSQL = "UPDATE [MSAMasterTestFile] SET " & String.Join(", ", lsFields.ToArray) & ""

            Using Cnt As New SqlConnection(Connection.PcsConnectionString)
                Cnt.Open()

                Using cmdTmp As New SqlCommand(strSQL, Cnt)
                    cmdTmp.CommandTimeout = 30
                    cmdTmp.Parameters.AddRange(aspParams)
                    cmdTmp.ExecuteNonQuery()
                End Using

                Cnt.Close()
            End Using

        Catch ex As ThreadAbortException
            ' Rethrown unwrapped so thread aborts are not turned into ApplicationException.
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.Update: " & "Error updating record in table ""MSAMasterTestFile"": " & e.Message, e)

        End Try

    End Sub


End Class
