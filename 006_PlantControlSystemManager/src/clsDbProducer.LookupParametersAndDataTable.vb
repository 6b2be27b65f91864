' Filters an in-memory Producer table and builds the SqlParameter objects used to match its
' columns. Both lookup methods turn '@'-named parameters into one DataTable.Select expression,
' with one equality test per parameter joined by AND, so each parameter name without its '@' must
' be a column name. The Param and LikeParam factories create those parameters, and the same
' objects can also be bound to SQL commands, where the LikeParam forms carry contains-patterns.
' clsDtProducer is the typed table that the lookups read and return, and it exposes its columns
' and rows through typed accessors.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer

#Region " Methods which search a DataTable in memory - FILTERING WITH STRING ONLY "
    ''' <summary>
    ''' Returns the first row of dtTable that matches every parameter, or Nothing when no row
    ''' matches. The filter string is built from the parameters and not bound, so each value is
    ''' written as a literal in DataColumn expression syntax. With no parameters the joined filter
    ''' is empty, Select returns every row, and the result is the table's first row.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProducer, ByVal ParamArray aspParams() As SqlParameter) As clsDrProducer

        ' Holds one "column = literal" clause per parameter, in the order the parameters were
        ' given, for the AND join below.
        Dim aslEqualQuery As New Generic.List(Of String)

        Try
            For Each sp As SqlParameter In aspParams
                ' The '@' is required because Substring(1) strips exactly one leading character to
                ' get the column name, so a name without it would lose its first letter.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' The type of the value picks the literal syntax. A Nothing or DBNull value fits
                ' no branch and ends in the wrapped ApplicationException, so a null column cannot
                ' be matched here.
                If TypeOf sp.Value Is String Then
                    ' Embedded single quotes are doubled so the value stays one string literal.
                    ' For example, O'Neil on @fldProducerCode becomes fldProducerCode = 'O''Neil'.
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    ' CStr gives True or False, which the expression parser reads as Boolean
                    ' literals. This branch comes before the numeric one so that a Boolean is
                    ' written as a word, not converted to a number.
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
                ElseIf TypeOf sp.Value Is Date Then
                    ' Dates are wrapped in '#' and formatted with the invariant culture in
                    ' month/day/year order, down to seven fractional-second digits, so the clause
                    ' does not depend on the machine's regional settings.
                    aslEqualQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    ' The invariant NumberFormat writes '.' as the decimal separator whatever the
                    ' current culture is, so an Int64 ID of 42 on @fldProducerID becomes
                    ' fldProducerID = 42.
                    aslEqualQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    ' Guids are quoted like strings. Their text form contains no quotes, so no
                    ' escaping is needed.
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
                Else
                    ' Any other value type stops the lookup. The message names the type and the
                    ' column so the caller can see which parameter failed.
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If

            Next

            ' Every clause must hold for a row to match, for example "fldProducerCode = 'A1' AND
            ' fldProducerActive = True". The returned array is cast to the typed row array so
            ' callers get clsDrProducer objects.
            Dim arr As clsDrProducer() = CType(dtTable.Select(String.Join(" AND ", aslEqualQuery.ToArray)), clsDrProducer())
            ' A missing or empty result turns into Nothing, so callers test for Nothing and never
            ' get an empty array.
            If arr Is Nothing OrElse arr.Length = 0 Then Return Nothing

            ' Only the first matching row is returned, and any further matches are ignored.
            Return arr(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.LookupDataRowFromTable: Error filtering data in table ""Producer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a new clsDtProducer that holds copies of every dtTable row matching all parameters.
    ''' The filter is built in the same way as in LookupDataRowFromTable. The result is never
    ''' Nothing: no match gives an empty table, and no parameters copies every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProducer, ByVal ParamArray aspParams() As SqlParameter) As clsDtProducer

        Dim aslEqualQuery As New Generic.List(Of String), sp As SqlParameter

        Try
            ' The parameterless constructor is used so that the result table is named "Producer"
            ' and has its columns set up by InitClass before rows are imported into it.
            Dim dt As New clsDtProducer
            For Each sp In aspParams
                ' Same rules as the single-row lookup: the name must start with '@', which is
                ' stripped to get the column name.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

                ' Each branch writes the value as a literal in the same way as
                ' LookupDataRowFromTable, so the two methods match the same rows for the same
                ' parameters.
                If TypeOf sp.Value Is String Then
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = '" & CStr(sp.Value).Replace("'", "''") & "'")
                ElseIf TypeOf sp.Value Is Boolean Then
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = " & CStr(CBool(sp.Value)))
                ElseIf TypeOf sp.Value Is Date Then
                    aslEqualQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sp.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", sp.Value))
                ElseIf IsNumeric(sp.Value) Then
                    aslEqualQuery.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, sp.ParameterName.Substring(1) & " = {0}", sp.Value))
                ElseIf TypeOf sp.Value Is Guid Then
                    aslEqualQuery.Add(sp.ParameterName.Substring(1) & " = '" & sp.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sp.Value.GetType.ToString & "' on field [" & sp.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Select only reads dtTable, and the matching rows stay in the source table.
            Dim arr As clsDrProducer() = CType(dtTable.Select(String.Join(" AND ", aslEqualQuery.ToArray)), clsDrProducer())
            ' Guards the copy loop. When nothing matches, the new table is returned empty.
            If arr IsNot Nothing Then
                For Each dr As clsDrProducer In arr
                    ' ImportRow adds a copy of each row, with its values and row state, to the new
                    ' table, so changes to the result do not reach dtTable.
                    dt.ImportRow(dr)
                Next
            End If

            Return dt
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.LookupDataTableFromTable: Error filtering data in table ""Producer"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region " Individual Parameter-create Methods "
    ''' <summary>
    ''' Builds a BigInt parameter that matches the Int64 argument. The value is always set, because
    ''' a Long cannot be Nothing.
    ''' </summary>
    Friend Shared Function ParamfldProducerID(ByVal lngfldProducerID As Int64) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProducerID}
    End Function
    ''' <summary>
    ''' Builds an exact-match parameter. Nothing becomes DBNull.Value so that the parameter can
    ''' carry a SQL NULL.
    ''' </summary>
    Friend Shared Function ParamfldProducerCode(ByVal strfldProducerCode As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerCode"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerCode Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerCode
        End If
        Return sp
    End Function
    Friend Shared Function LikeParamfldProducerCode(ByVal strfldProducerCode As String) As SqlParameter
        ' Builds a contains-search value for LIKE. A literal '%', '_' or '[' is escaped as "[%]",
        ' "[_]" or "[[]" so it matches only itself. For example, "10%" becomes "%10[%]%". The
        ' argument must not be Nothing, because Replace is called on it.
        Return New SqlParameter With {.ParameterName = "@fldProducerCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerCode) & "%"}
    End Function
    ''' <summary>
    ''' Passes the argument through unchanged as the VarChar value, with no DBNull substitution.
    ''' </summary>
    Friend Shared Function ParamfldProducerName(ByVal strfldProducerName As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerName", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerName}
    End Function
    ''' <summary>
    ''' Contains-search form of the name parameter. The escaped text is wrapped in '%', as described
    ''' for the code parameter, so "Smith" becomes "%Smith%".
    ''' </summary>
    Friend Shared Function LikeParamfldProducerName(ByVal strfldProducerName As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerName) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the address argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerAddress(ByVal strfldProducerAddress As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerAddress", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerAddress}
    End Function
    Friend Shared Function LikeParamfldProducerAddress(ByVal strfldProducerAddress As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerAddress", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerAddress) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the city argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerCity(ByVal strfldProducerCity As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerCity", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerCity}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the city, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerCity(ByVal strfldProducerCity As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerCity", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerCity) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the state argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerState(ByVal strfldProducerState As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerState", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerState}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the state, under the same parameter name as the exact-match
    ''' form.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerState(ByVal strfldProducerState As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerState", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerState) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the telephone argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerTel(ByVal strfldProducerTel As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerTel", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerTel}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the telephone, so a partial number such as "555" becomes
    ''' "%555%".
    ''' </summary>
    Friend Shared Function LikeParamfldProducerTel(ByVal strfldProducerTel As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerTel", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerTel) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the fax argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerFax(ByVal strfldProducerFax As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerFax", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerFax}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the fax, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerFax(ByVal strfldProducerFax As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerFax", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerFax) & "%"}
    End Function
    ''' <summary>
    ''' The parameter name keeps the capital R exactly as written. The lookup methods use the name,
    ''' without '@', as the column name, so it must match the column's spelling.
    ''' </summary>
    Friend Shared Function ParamfldPRoducerEmail(ByVal strfldPRoducerEmail As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPRoducerEmail", .SqlDbType = SqlDbType.VarChar, .Value = strfldPRoducerEmail}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the email, using the same capitalised parameter name as its
    ''' exact-match form.
    ''' </summary>
    Friend Shared Function LikeParamfldPRoducerEmail(ByVal strfldPRoducerEmail As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldPRoducerEmail", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldPRoducerEmail) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the web argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerWeb(ByVal strfldProducerWeb As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerWeb", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerWeb}
    End Function
    ''' <summary>
    ''' Contains-search pattern for the web field, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerWeb(ByVal strfldProducerWeb As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerWeb", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerWeb) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the first contact argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerContact1(ByVal strfldProducerContact1 As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerContact1", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerContact1}
    End Function
    Friend Shared Function LikeParamfldProducerContact1(ByVal strfldProducerContact1 As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerContact1", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerContact1) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter that sets the second contact argument as the value directly.
    ''' </summary>
    Friend Shared Function ParamfldProducerContact2(ByVal strfldProducerContact2 As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerContact2", .SqlDbType = SqlDbType.VarChar, .Value = strfldProducerContact2}
    End Function
    Friend Shared Function LikeParamfldProducerContact2(ByVal strfldProducerContact2 As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerContact2", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerContact2) & "%"}
    End Function
    ''' <summary>
    ''' Bit parameter from a non-nullable Boolean, so the value is always True or False and never
    ''' NULL. There is no LikeParam form for this field.
    ''' </summary>
    Friend Shared Function ParamfldProducerActive(ByVal blnfldProducerActive As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldProducerActive}
    End Function
    ''' <summary>
    ''' Exact-match ABN parameter. Nothing becomes DBNull.Value so that the parameter can carry a
    ''' SQL NULL.
    ''' </summary>
    Friend Shared Function ParamfldProducerABN(ByVal strfldProducerABN As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerABN"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerABN Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerABN
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Contains-search pattern for the ABN, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerABN(ByVal strfldProducerABN As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerABN", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerABN) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match parameter in which Nothing becomes DBNull.Value and any other string, including
    ''' an empty one, is kept as given.
    ''' </summary>
    Friend Shared Function ParamfldProducerAttacheCode(ByVal strfldProducerAttacheCode As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerAttacheCode"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerAttacheCode Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerAttacheCode
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Contains-search pattern for the attache code, under the same parameter name as the
    ''' exact-match form.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerAttacheCode(ByVal strfldProducerAttacheCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerAttacheCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerAttacheCode) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match license-number parameter, with Nothing mapped to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldProducerMSALicenseNumber(ByVal strfldProducerMSALicenseNumber As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerMSALicenseNumber"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerMSALicenseNumber Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerMSALicenseNumber
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Contains-search pattern for the license number, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerMSALicenseNumber(ByVal strfldProducerMSALicenseNumber As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerMSALicenseNumber", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerMSALicenseNumber) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match postcode parameter, with Nothing mapped to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldProducerPostcode(ByVal strfldProducerPostcode As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerPostcode"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerPostcode Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerPostcode
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Contains-search pattern for the postcode, so "30" becomes "%30%".
    ''' </summary>
    Friend Shared Function LikeParamfldProducerPostcode(ByVal strfldProducerPostcode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerPostcode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerPostcode) & "%"}
    End Function
    ''' <summary>
    ''' Exact-match PIC code parameter, with Nothing mapped to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldProducerPICCode(ByVal strfldProducerPICCode As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerPICCode"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerPICCode Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerPICCode
        End If
        Return sp
    End Function
    Friend Shared Function LikeParamfldProducerPICCode(ByVal strfldProducerPICCode As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerPICCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerPICCode) & "%"}
    End Function
    ''' <summary>
    ''' Three-state Bit parameter: a Nullable with no value gives DBNull.Value, and otherwise the
    ''' True or False value is stored. There is no LikeParam form for this field.
    ''' </summary>
    Friend Shared Function ParamfldProducerTaxExempt(ByVal blnfldProducerTaxExempt As Global.System.Nullable(Of Boolean)) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerTaxExempt"
        sp.SqlDbType = SqlDbType.Bit
        If blnfldProducerTaxExempt Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = blnfldProducerTaxExempt
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Exact-match file parameter, with Nothing mapped to DBNull.Value.
    ''' </summary>
    Friend Shared Function ParamfldProducerFile(ByVal strfldProducerFile As String) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerFile"
        sp.SqlDbType = SqlDbType.VarChar
        If strfldProducerFile Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = strfldProducerFile
        End If
        Return sp
    End Function
    ''' <summary>
    ''' Contains-search pattern for the file field, with the text escaped and wrapped in '%'.
    ''' </summary>
    Friend Shared Function LikeParamfldProducerFile(ByVal strfldProducerFile As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProducerFile", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProducerFile) & "%"}
    End Function
    ''' <summary>
    ''' Three-state Bit parameter built in the same way as the tax-exempt one: no value gives
    ''' DBNull.Value, and otherwise True or False.
    ''' </summary>
    Friend Shared Function ParamfldProducerLevyBioExempt(ByVal blnfldProducerLevyBioExempt As Global.System.Nullable(Of Boolean)) As SqlParameter
        Dim sp As New SqlParameter
        sp.ParameterName = "@fldProducerLevyBioExempt"
        sp.SqlDbType = SqlDbType.Bit
        If blnfldProducerLevyBioExempt Is Nothing Then
            sp.Value = DBNull.Value
        Else
            sp.Value = blnfldProducerLevyBioExempt
        End If
        Return sp
    End Function
#End Region

    Partial Friend Class clsDtProducer
        Inherits TypedTableBase(Of clsDrProducer)

        ''' <summary>
        ''' Each field holds one column of the table and is returned by the matching ...Column
        ''' property. The fields are Nothing until they are assigned.
        ''' </summary>
        Private m_dcfldProducerID As DataColumn
        Private m_dcfldProducerCode As DataColumn
        Private m_dcfldProducerName As DataColumn
        Private m_dcfldProducerAddress As DataColumn
        Private m_dcfldProducerCity As DataColumn
        Private m_dcfldProducerState As DataColumn
        Private m_dcfldProducerTel As DataColumn
        Private m_dcfldProducerFax As DataColumn
        Private m_dcfldPRoducerEmail As DataColumn
        Private m_dcfldProducerWeb As DataColumn
        Private m_dcfldProducerContact1 As DataColumn
        Private m_dcfldProducerContact2 As DataColumn
        Private m_dcfldProducerActive As DataColumn
        Private m_dcfldProducerABN As DataColumn
        Private m_dcfldProducerAttacheCode As DataColumn
        Private m_dcfldProducerMSALicenseNumber As DataColumn
        Private m_dcfldProducerPostcode As DataColumn
        Private m_dcfldProducerPICCode As DataColumn
        Private m_dcfldProducerTaxExempt As DataColumn
        Private m_dcfldProducerFile As DataColumn
        Private m_dcfldProducerLevyBioExempt As DataColumn

        ''' <summary>
        ''' Creates an empty Producer table. BeginInit and EndInit bracket InitClass, so the column
        ''' setup runs as one initialisation step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Producer"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies table-level settings from another table. The table must belong to a DataSet,
        ''' because its DataSet is read with no check for Nothing.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are copied only when the source table overrides
            ' its DataSet's value. Otherwise they are left to follow whichever DataSet holds this
            ' table.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are always copied, whatever the DataSet's settings are.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' Deserialization constructor. The base constructor restores the table first, and only
        ''' then does InitVars run, so the restored table already exists when it runs.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
        ''' <summary>
        ''' Returns the cached column object, which typed code uses to address the column without a
        ''' lookup by name.
        ''' </summary>
        Public ReadOnly Property fldProducerIDColumn() As DataColumn
            Get
                Return m_dcfldProducerID
            End Get
        End Property
        Public ReadOnly Property fldProducerCodeColumn() As DataColumn
            Get
                Return m_dcfldProducerCode
            End Get
        End Property
        Public ReadOnly Property fldProducerNameColumn() As DataColumn
            Get
                Return m_dcfldProducerName
            End Get
        End Property
        Public ReadOnly Property fldProducerAddressColumn() As DataColumn
            Get
                Return m_dcfldProducerAddress
            End Get
        End Property
        Public ReadOnly Property fldProducerCityColumn() As DataColumn
            Get
                Return m_dcfldProducerCity
            End Get
        End Property
        Public ReadOnly Property fldProducerStateColumn() As DataColumn
            Get
                Return m_dcfldProducerState
            End Get
        End Property
        Public ReadOnly Property fldProducerTelColumn() As DataColumn
            Get
                Return m_dcfldProducerTel
            End Get
        End Property
        Public ReadOnly Property fldProducerFaxColumn() As DataColumn
            Get
                Return m_dcfldProducerFax
            End Get
        End Property
        Public ReadOnly Property fldPRoducerEmailColumn() As DataColumn
            Get
                Return m_dcfldPRoducerEmail
            End Get
        End Property
        Public ReadOnly Property fldProducerWebColumn() As DataColumn
            Get
                Return m_dcfldProducerWeb
            End Get
        End Property
        Public ReadOnly Property fldProducerContact1Column() As DataColumn
            Get
                Return m_dcfldProducerContact1
            End Get
        End Property
        Public ReadOnly Property fldProducerContact2Column() As DataColumn
            Get
                Return m_dcfldProducerContact2
            End Get
        End Property
        Public ReadOnly Property fldProducerActiveColumn() As DataColumn
            Get
                Return m_dcfldProducerActive
            End Get
        End Property
        Public ReadOnly Property fldProducerABNColumn() As DataColumn
            Get
                Return m_dcfldProducerABN
            End Get
        End Property
        Public ReadOnly Property fldProducerAttacheCodeColumn() As DataColumn
            Get
                Return m_dcfldProducerAttacheCode
            End Get
        End Property
        Public ReadOnly Property fldProducerMSALicenseNumberColumn() As DataColumn
            Get
                Return m_dcfldProducerMSALicenseNumber
            End Get
        End Property
        Public ReadOnly Property fldProducerPostcodeColumn() As DataColumn
            Get
                Return m_dcfldProducerPostcode
            End Get
        End Property
        Public ReadOnly Property fldProducerPICCodeColumn() As DataColumn
            Get
                Return m_dcfldProducerPICCode
            End Get
        End Property
        Public ReadOnly Property fldProducerTaxExemptColumn() As DataColumn
            Get
                Return m_dcfldProducerTaxExempt
            End Get
        End Property
        Public ReadOnly Property fldProducerFileColumn() As DataColumn
            Get
                Return m_dcfldProducerFile
            End Get
        End Property
        Public ReadOnly Property fldProducerLevyBioExemptColumn() As DataColumn
            Get
                Return m_dcfldProducerLevyBioExempt
            End Get
        End Property
        ''' <summary>
        ''' Row count read directly from Rows, so it includes every row in the collection, including
        ''' rows marked as deleted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Typed indexer over Rows. The index is zero-based, and a value outside 0 to Count - 1
        ''' makes the Rows indexer throw.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrProducer
            Get
                Return CType(Me.Rows(index), clsDrProducer)
            End Get
        End Property

#Region " ProducerRowChanging event "
        ''' <summary>
        ''' Typed row-changing event whose handlers receive ProducerRowChangeEventHandler arguments.
        ''' </summary>
        Public Event ProducerRowChanging As ProducerRowChangeEventHandler
#End Region

#Region " ProducerRowChanged event "
        ''' <summary>
        ''' Typed row-changed event that uses the same delegate type as ProducerRowChanging.
        ''' </summary>
        Public Event ProducerRowChanged As ProducerRowChangeEventHandler
#End Region

    End Class

End Class
