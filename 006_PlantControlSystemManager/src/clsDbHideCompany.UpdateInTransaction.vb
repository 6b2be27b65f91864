' Overwrites one row of the HideCompany table, chosen by its ID, with a full set of values,
' running inside a connection and transaction that the caller supplies. The single method builds a
' parameterised UPDATE statement and binds one parameter per column. Optional text and decimal
' arguments that are Nothing are stored as NULL. It then runs the statement. The caller must open
' the connection and begin the transaction beforehand, and must commit or roll back afterwards;
' nothing here does either. Any failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbHideCompany

    ''' <summary>
    ''' Every column in the SET list is overwritten on each call, so changing one field means
    ''' passing the current values of all the others. Passing Nothing for an optional field clears
    ''' that column to NULL rather than leaving it unchanged. The weight tiers are not uniform:
    ''' tiers 2 to 9 take Min, Max and Price, while tiers 1 and 10 take only Min and Price. No
    ''' Min/Max ordering is checked, so Min 50 with Max 20 is stored as given.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldHideCompanyID As Long, ByVal strfldHideCompanyCode As String, ByVal strfldHideCompanyName As String, ByVal strfldHideCompanyAddress As String, ByVal strfldHideCompanyCity As String, ByVal strfldHideCompanyState As String, ByVal strfldHideCompanyPostcode As String, ByVal strfldHideCompanyTel As String, ByVal strfldHideCompanyFax As String, ByVal strfldHideCompanyEmail As String, ByVal strfldHideCompanyWeb As String, ByVal strfldHideCompanyABN As String, ByVal strfldHideCompanyContact1 As String, ByVal strfldHideCompanyContact2 As String, ByVal blnfldHideCompanyActive As Boolean, ByVal decfldHideCompanyWeight1Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight1Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight2Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight2Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight2Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight3Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight3Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight3Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight4Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight4Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight4Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight5Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight5Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight5Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight6Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight6Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight6Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight7Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight7Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight7Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight8Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight8Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight8Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight9Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight9Max As Nullable(Of Decimal), ByVal decfldHideCompanyWeight9Price As Nullable(Of Decimal), ByVal decfldHideCompanyWeight10Min As Nullable(Of Decimal), ByVal decfldHideCompanyWeight10Price As Nullable(Of Decimal))

        ' The Try covers parameter binding as well as execution, so a binding or conversion error
        ' is wrapped in the same way as a database error.
        Try

            Dim strSQL As String

            ' Values reach the statement only through named parameters, never by joining argument
            ' text into the SQL, so quotes or brackets inside a company name cannot change the
            ' statement. Each @name here needs a parameter of the same name added below, or
            ' execution fails because a parameter was not supplied. The WHERE clause limits the
            ' change to rows whose fldHideCompanyID equals the passed ID.
            strSQL = "UPDATE [HideCompany] " & _
               "SET [fldHideCompanyCode] = @fldHideCompanyCode, " & _
               "[fldHideCompanyName] = @fldHideCompanyName, " & _
               "[fldHideCompanyAddress] = @fldHideCompanyAddress, " & _
               "[fldHideCompanyCity] = @fldHideCompanyCity, " & _
               "[fldHideCompanyState] = @fldHideCompanyState, " & _
               "[fldHideCompanyPostcode] = @fldHideCompanyPostcode, " & _
               "[fldHideCompanyTel] = @fldHideCompanyTel, " & _
               "[fldHideCompanyFax] = @fldHideCompanyFax, " & _
               "[fldHideCompanyEmail] = @fldHideCompanyEmail, " & _
               "[fldHideCompanyWeb] = @fldHideCompanyWeb, " & _
               "[fldHideCompanyABN] = @fldHideCompanyABN, " & _
               "[fldHideCompanyContact1] = @fldHideCompanyContact1, " & _
               "[fldHideCompanyContact2] = @fldHideCompanyContact2, " & _
               "[fldHideCompanyActive] = @fldHideCompanyActive, " & _
               "[fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min, " & _
               "[fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price, " & _
               "[fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min, " & _
               "[fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max, " & _
               "[fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price, " & _
               "[fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min, " & _
               "[fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max, " & _
               "[fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price, " & _
               "[fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min, " & _
               "[fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max, " & _
               "[fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price, " & _
               "[fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min, " & _
               "[fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max, " & _
               "[fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price, " & _
               "[fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min, " & _
               "[fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max, " & _
               "[fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price, " & _
               "[fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min, " & _
               "[fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max, " & _
               "[fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price, " & _
               "[fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min, " & _
               "[fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max, " & _
               "[fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price, " & _
               "[fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min, " & _
               "[fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max, " & _
               "[fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price, " & _
               "[fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min, " & _
               "[fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price " & _
               "WHERE [fldHideCompanyID] = @fldHideCompanyID"


            ' Handing stTransaction to the command enlists it in the caller's transaction.
            ' SqlClient throws InvalidOperationException if a command runs on a connection with a
            ' pending local transaction but has no Transaction set. The Using block disposes the
            ' command even when an exception escapes, but it leaves the connection open for the
            ' caller.
            Using cmdDatabase As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Thirty seconds matches SqlCommand's default timeout. If the statement runs
                ' longer, for example while blocked by another transaction's locks, a SqlException
                ' is raised and wrapped by the handler below.
                cmdDatabase.CommandTimeout = 30

                ' SqlClient matches parameters by name, so the order in which they are added does
                ' not need to follow the order in the SQL text. The Long ID maps directly onto
                ' BigInt.
                cmdDatabase.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' Code and Name are not checked for Nothing. A Value of Nothing makes SqlClient
                ' treat the parameter as not supplied, so the call fails and the error is wrapped,
                ' instead of writing NULL. No size is given for the VarChar parameters, so
                ' SqlClient infers each size from the length of the string passed.
                cmdDatabase.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                cmdDatabase.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                ' Only Nothing becomes DBNull.Value. An empty string is a real value, so passing
                ' "" stores an empty string in the column while passing Nothing stores NULL.
                If strfldHideCompanyAddress Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If
                If strfldHideCompanyCity Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                End If
                If strfldHideCompanyState Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                End If
                If strfldHideCompanyPostcode Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If
                ' Telephone, fax, email, web and ABN go through the same Nothing-to-NULL mapping
                ' as the address fields. Their contents are written as given, with no format check
                ' in this method.
                If strfldHideCompanyTel Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                End If
                If strfldHideCompanyFax Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                End If
                If strfldHideCompanyEmail Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                End If
                If strfldHideCompanyWeb Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                End If
                If strfldHideCompanyABN Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If
                ' Both contact fields are optional in the same way. Clearing one to NULL does not
                ' affect the other.
                If strfldHideCompanyContact1 Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                End If
                If strfldHideCompanyContact2 Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                End If
                ' The Boolean has no null branch, so fldHideCompanyActive is always written, as 1
                ' for True and 0 for False.
                cmdDatabase.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive

                ' For a Nullable(Of Decimal), Is Nothing is true exactly when HasValue is false.
                ' When a value is present, boxing it into Value yields the plain Decimal, which
                ' SqlClient sends as money. The money type holds four decimal places, so a price
                ' such as 12.34567 is kept only to four places.
                If decfldHideCompanyWeight1Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If
                ' Min and Price of the same tier are tested separately. A tier can therefore be
                ' saved with a Min and a NULL Price, or the reverse, and nothing here rejects that
                ' combination.
                If decfldHideCompanyWeight1Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If
                ' From tier 2 onward each tier also carries a Max. The three values of a tier are
                ' bound one after another in Min, Max, Price order, matching the SET list.
                If decfldHideCompanyWeight2Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If
                If decfldHideCompanyWeight2Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                End If
                If decfldHideCompanyWeight2Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                End If
                If decfldHideCompanyWeight3Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                End If
                If decfldHideCompanyWeight3Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                End If
                If decfldHideCompanyWeight3Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                End If
                ' The middle tiers 4 to 8 follow the same pattern, each value independently
                ' becoming NULL when its argument has no value. No overlap or gap between one
                ' tier's Max and the next tier's Min is checked.
                If decfldHideCompanyWeight4Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                End If
                If decfldHideCompanyWeight4Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                End If
                If decfldHideCompanyWeight4Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                End If
                If decfldHideCompanyWeight5Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                End If
                If decfldHideCompanyWeight5Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                End If
                If decfldHideCompanyWeight5Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                End If
                If decfldHideCompanyWeight6Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                End If
                If decfldHideCompanyWeight6Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                End If
                If decfldHideCompanyWeight6Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                End If
                If decfldHideCompanyWeight7Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                End If
                If decfldHideCompanyWeight7Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                End If
                If decfldHideCompanyWeight7Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                End If
                If decfldHideCompanyWeight8Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                End If
                If decfldHideCompanyWeight8Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                End If
                If decfldHideCompanyWeight8Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                End If
                ' Tier 9 is the last tier with a Max column; any range checks between tiers have
                ' to be done by the caller.
                If decfldHideCompanyWeight9Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                End If
                If decfldHideCompanyWeight9Max Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                End If
                If decfldHideCompanyWeight9Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                End If
                ' Tier 10, like tier 1, has no Max parameter, matching the SET list. If a Max
                ' column is added to the SQL text for either tier, a parameter of the same name
                ' must be added here or the update fails.
                If decfldHideCompanyWeight10Min Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If
                If decfldHideCompanyWeight10Price Is Nothing Then
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDatabase.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' The affected-row count that ExecuteNonQuery returns is discarded, so an ID that
                ' matches no row completes with no error and changes nothing. The change becomes
                ' permanent only when the caller commits the transaction.
                cmdDatabase.ExecuteNonQuery()

            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            ' A bare Throw rethrows the abort with its original stack trace. Catching it before
            ' the general handler keeps it from being wrapped in an ApplicationException.
            Throw

        Catch ex As Exception

            ' The new message starts with the method and table name, followed by the original
            ' message. The original exception is kept as InnerException, so details such as a
            ' SqlException's Number are still available to the caller. No rollback happens here;
            ' after this exception the caller decides whether to roll back the transaction.
            Throw New ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)

        End Try

    End Sub

End Class
