' Builds and runs one parameterised INSERT that writes a single HideCompany row from 43 separately
' passed values, on a connection and optional transaction that the caller owns. The SQL text is
' fixed. Every value goes in as a typed SqlParameter, and its name links it to a placeholder in
' the VALUES list. Optional strings and the nullable decimal weight-band figures become DBNull
' when absent, so their columns receive NULL. The caller must open the connection first and, if a
' transaction is pending on it, pass that transaction; nothing here opens, commits, rolls back or
' closes anything. Failures other than a thread abort come back wrapped in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Methods"

    '**********************************************************************
    ' Name:     Insert
    ' Inputs:   A valid SQL connection
    '           A valid SQL transaction object (or Nothing)
    '           All values for a HideCompany record
    ' Returns:  None
    ' Calls:    n/a
    ' Purpose:  Inserts the given details into the table
    '**********************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                   ByVal lngfldHideCompanyID As Long, _
                                   ByVal strfldHideCompanyCode As String, _
                                   ByVal strfldHideCompanyName As String, _
                                   ByVal strfldHideCompanyAddress As String, _
                                   ByVal strfldHideCompanyCity As String, _
                                   ByVal strfldHideCompanyState As String, _
                                   ByVal strfldHideCompanyPostcode As String, _
                                   ByVal strfldHideCompanyTel As String, _
                                   ByVal strfldHideCompanyFax As String, _
                                   ByVal strfldHideCompanyEmail As String, _
                                   ByVal strfldHideCompanyWeb As String, _
                                   ByVal strfldHideCompanyABN As String, _
                                   ByVal strfldHideCompanyContact1 As String, _
                                   ByVal strfldHideCompanyContact2 As String, _
                                   ByVal blnfldHideCompanyActive As Boolean, _
                                   ByVal decfldHideCompanyWeight1Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight1Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight2Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight2Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight2Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight3Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight3Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight3Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight4Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight4Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight4Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight5Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight5Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight5Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight6Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight6Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight6Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight7Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight7Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight7Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight8Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight8Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight8Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight9Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight9Max As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight9Price As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight10Min As System.Nullable(Of Decimal), _
                                   ByVal decfldHideCompanyWeight10Price As System.Nullable(Of Decimal))

        ' Building the text, adding parameters and executing all sit inside one Try, so a failure
        ' at any of these stages reaches the same two handlers at the end.
        Try
            ' SQL Server pairs the column list with the placeholder list by position, so both
            ' lists must keep the same length and order. A new column has to be added to both
            ' lists and also needs a matching parameter below. Bands 1 and 10 carry only Min and
            ' Price, while bands 2 to 9 each carry Min, Max and Price, which gives 15 company
            ' fields plus 28 weight fields. Values are never joined into the text, so quotes or
            ' other characters in names or addresses cannot change the statement.
            Dim strSQL As String = "" _
                        & "INSERT INTO [HideCompany] (" _
                        & "[fldHideCompanyID], " _
                        & "[fldHideCompanyCode], " _
                        & "[fldHideCompanyName], " _
                        & "[fldHideCompanyAddress], " _
                        & "[fldHideCompanyCity], " _
                        & "[fldHideCompanyState], " _
                        & "[fldHideCompanyPostcode], " _
                        & "[fldHideCompanyTel], " _
                        & "[fldHideCompanyFax], " _
                        & "[fldHideCompanyEmail], " _
                        & "[fldHideCompanyWeb], " _
                        & "[fldHideCompanyABN], " _
                        & "[fldHideCompanyContact1], " _
                        & "[fldHideCompanyContact2], " _
                        & "[fldHideCompanyActive], " _
                        & "[fldHideCompanyWeight1Min], " _
                        & "[fldHideCompanyWeight1Price], " _
                        & "[fldHideCompanyWeight2Min], " _
                        & "[fldHideCompanyWeight2Max], " _
                        & "[fldHideCompanyWeight2Price], " _
                        & "[fldHideCompanyWeight3Min], " _
                        & "[fldHideCompanyWeight3Max], " _
                        & "[fldHideCompanyWeight3Price], " _
                        & "[fldHideCompanyWeight4Min], " _
                        & "[fldHideCompanyWeight4Max], " _
                        & "[fldHideCompanyWeight4Price], " _
                        & "[fldHideCompanyWeight5Min], " _
                        & "[fldHideCompanyWeight5Max], " _
                        & "[fldHideCompanyWeight5Price], " _
                        & "[fldHideCompanyWeight6Min], " _
                        & "[fldHideCompanyWeight6Max], " _
                        & "[fldHideCompanyWeight6Price], " _
                        & "[fldHideCompanyWeight7Min], " _
                        & "[fldHideCompanyWeight7Max], " _
                        & "[fldHideCompanyWeight7Price], " _
                        & "[fldHideCompanyWeight8Min], " _
                        & "[fldHideCompanyWeight8Max], " _
                        & "[fldHideCompanyWeight8Price], " _
                        & "[fldHideCompanyWeight9Min], " _
                        & "[fldHideCompanyWeight9Max], " _
                        & "[fldHideCompanyWeight9Price], " _
                        & "[fldHideCompanyWeight10Min], " _
                        & "[fldHideCompanyWeight10Price]" _
                        & ") VALUES (" _
                        & "@fldHideCompanyID, " _
                        & "@fldHideCompanyCode, " _
                        & "@fldHideCompanyName, " _
                        & "@fldHideCompanyAddress, " _
                        & "@fldHideCompanyCity, " _
                        & "@fldHideCompanyState, " _
                        & "@fldHideCompanyPostcode, " _
                        & "@fldHideCompanyTel, " _
                        & "@fldHideCompanyFax, " _
                        & "@fldHideCompanyEmail, " _
                        & "@fldHideCompanyWeb, " _
                        & "@fldHideCompanyABN, " _
                        & "@fldHideCompanyContact1, " _
                        & "@fldHideCompanyContact2, " _
                        & "@fldHideCompanyActive, " _
                        & "@fldHideCompanyWeight1Min, " _
                        & "@fldHideCompanyWeight1Price, " _
                        & "@fldHideCompanyWeight2Min, " _
                        & "@fldHideCompanyWeight2Max, " _
                        & "@fldHideCompanyWeight2Price, " _
                        & "@fldHideCompanyWeight3Min, " _
                        & "@fldHideCompanyWeight3Max, " _
                        & "@fldHideCompanyWeight3Price, " _
                        & "@fldHideCompanyWeight4Min, " _
                        & "@fldHideCompanyWeight4Max, " _
                        & "@fldHideCompanyWeight4Price, " _
                        & "@fldHideCompanyWeight5Min, " _
                        & "@fldHideCompanyWeight5Max, " _
                        & "@fldHideCompanyWeight5Price, " _
                        & "@fldHideCompanyWeight6Min, " _
                        & "@fldHideCompanyWeight6Max, " _
                        & "@fldHideCompanyWeight6Price, " _
                        & "@fldHideCompanyWeight7Min, " _
                        & "@fldHideCompanyWeight7Max, " _
                        & "@fldHideCompanyWeight7Price, " _
                        & "@fldHideCompanyWeight8Min, " _
                        & "@fldHideCompanyWeight8Max, " _
                        & "@fldHideCompanyWeight8Price, " _
                        & "@fldHideCompanyWeight9Min, " _
                        & "@fldHideCompanyWeight9Max, " _
                        & "@fldHideCompanyWeight9Price, " _
                        & "@fldHideCompanyWeight10Min, " _
                        & "@fldHideCompanyWeight10Price" _
                        & ")"

            ' The command is tied to the caller's connection and transaction, so the row joins
            ' whatever unit of work the caller has open and is undone if that transaction rolls
            ' back. SqlClient accepts Nothing for the transaction only when no transaction is
            ' pending on the connection; otherwise execution throws InvalidOperationException.
            ' Using disposes the command on every path, including exceptions, and leaves the
            ' connection open.
            Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds. If the server has not finished within 30 seconds, the
                ' call fails with a timeout SqlException, which the general handler below wraps.
                cmdDB.CommandTimeout = 30

                ' Long maps directly onto BigInt. The ID comes from the caller and is not
                ' generated here, so the caller is responsible for keeping it unique. A clash with
                ' an existing key, where the table enforces one, surfaces as a SqlException from
                ' ExecuteNonQuery.
                cmdDB.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' Code is assigned with no Nothing check, so callers must pass a real string.
                ' SqlClient treats a parameter whose Value is Nothing as not supplied, and
                ' execution then fails with an error that the handler below wraps. No size is
                ' given, so SqlClient sizes the parameter from the string's length.
                cmdDB.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                ' Name has the same contract as Code: it must not be Nothing, and an empty string
                ' is written as an empty string rather than NULL.
                cmdDB.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName

                If strfldHideCompanyAddress Is Nothing Then
                    ' A Nothing address becomes DBNull.Value because a Nothing Value would make
                    ' SqlClient report the parameter as missing and reject the command; DBNull is
                    ' what stores NULL. An empty string is not Nothing, so "" is written as "" and
                    ' only Nothing produces NULL.
                    cmdDB.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' Both branches add the parameter under the same name exactly once, so the
                    ' placeholder count and the parameter count stay equal whichever path runs.
                    cmdDB.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If
                If strfldHideCompanyCity Is Nothing Then
                    ' City follows the address pattern: Nothing gives NULL, and any other string,
                    ' including "", is stored as given.
                    cmdDB.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                End If
                If strfldHideCompanyState Is Nothing Then
                    ' State is free text here. No list of allowed values is checked, so any string
                    ' the caller passes reaches the column unchanged.
                    cmdDB.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                End If
                If strfldHideCompanyPostcode Is Nothing Then
                    ' The postcode travels as VarChar text, so a leading zero, as in "0800", is
                    ' kept exactly as passed.
                    cmdDB.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If
                If strfldHideCompanyTel Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' Tel and Fax are sent as plain text with no formatting or validation, so any
                    ' spaces, brackets or dashes the caller includes are stored.
                    cmdDB.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                End If
                If strfldHideCompanyFax Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                End If
                If strfldHideCompanyEmail Is Nothing Then
                    ' No format check is applied to the email address before the insert. The value
                    ' is stored verbatim, or NULL when Nothing.
                    cmdDB.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                End If
                If strfldHideCompanyWeb Is Nothing Then
                    ' Web follows the same text-or-NULL rule as the other optional contact fields.
                    cmdDB.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                End If
                If strfldHideCompanyABN Is Nothing Then
                    ' ABN is stored as text like the other contact fields, and no format check
                    ' happens before the insert.
                    cmdDB.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If
                If strfldHideCompanyContact1 Is Nothing Then
                    ' Contact1 and Contact2 are independent of each other, so either can be NULL
                    ' while the other holds a value.
                    cmdDB.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                End If
                If strfldHideCompanyContact2 Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                End If
                ' Active is a plain Boolean with no null path, so the bit column always receives 1
                ' for True or 0 for False.
                cmdDB.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive
                ' Allow for a null value
                If decfldHideCompanyWeight1Min Is Nothing Then
                    ' For a Nullable(Of Decimal), "Is Nothing" is True exactly when HasValue is
                    ' False. Without this branch, the empty Nullable would box to Nothing and
                    ' SqlClient would report the parameter as not supplied.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' An assigned Nullable boxes to its underlying Decimal, so 12.5 arrives as
                    ' Decimal 12.5 and is sent as money. Money keeps four decimal places within a
                    ' fixed range. Finer fractions are therefore not kept, and values outside that
                    ' range fail when the command executes.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight1Price Is Nothing Then
                    ' Band 1 stops at Min and Price; no Weight1Max column or parameter appears in
                    ' this insert.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight2Min Is Nothing Then
                    ' Bands 2 to 9 each repeat a triple of Min, Max and Price, and each field is
                    ' nullable on its own. For example, Min 20, Max Nothing and Price 3.5 store
                    ' 20, NULL and 3.5. Nothing here checks that Min is below Max or that bands
                    ' follow one another, so whatever values the caller passes are stored as they
                    ' are.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight2Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight2Price Is Nothing Then
                    ' A NULL price can sit beside non-NULL Min and Max in the same band, because
                    ' each of the three fields is tested separately.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight3Min Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight3Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight3Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight4Min Is Nothing Then
                    ' Parameters are matched by name and not by position, so the order of these
                    ' Add calls could change freely. Each placeholder must still have exactly one
                    ' parameter with identical spelling.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight4Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight4Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight5Min Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight5Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight5Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight6Min Is Nothing Then
                    ' Mistyping a name in either the SQL text or an Add call here makes the server
                    ' report an undeclared variable or a missing parameter when the command
                    ' executes.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight6Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight6Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight7Min Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight7Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight7Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight8Min Is Nothing Then
                    ' Weight limits are sent as money just like the prices, so Min and Max values
                    ' share the same four-decimal precision.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight8Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight8Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight9Min Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight9Max Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight9Price Is Nothing Then
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight10Min Is Nothing Then
                    ' Band 10 mirrors band 1 and carries only Min and Price, with no Max column.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If
                ' Allow for a null value
                If decfldHideCompanyWeight10Price Is Nothing Then
                    ' This is the last parameter. After it, the collection holds 43 entries, one
                    ' for each placeholder in the VALUES list.
                    cmdDB.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' Runs the insert and discards the returned row count, so success is signalled
                ' only by the absence of an exception. Constraint violations, money overflow, a
                ' closed connection or a timeout all throw from here.
                cmdDB.ExecuteNonQuery()
            End Using

        Catch threadExc As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it keeps its type and stack and is not
            ' turned into an ApplicationException by the handler below.
            Throw

        Catch excError As Exception
            ' Every other failure is wrapped with the method and table names in front of the
            ' original message, for example "clsDbHideCompany.Insert: Error inserting record to
            ' table "HideCompany": Timeout expired...". The original exception stays as
            ' InnerException, so callers that need the SqlException number must look there.
            ' Rolling back any transaction is left to the caller.
            Throw New ApplicationException("clsDbHideCompany.Insert: " _
                    & "Error inserting record to table ""HideCompany"": " & excError.Message, excError)

        End Try
    End Sub

#End Region

End Class
