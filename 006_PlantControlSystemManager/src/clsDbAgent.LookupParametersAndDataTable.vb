' Filters an in-memory Agent table by column values, builds typed SqlParameters for each Agent
' column, and defines the typed table that holds Agent rows. The two lookup functions take each
' parameter's name without its leading '@' as a column name and turn its value into a DataTable
' filter literal. They join these with AND and pass the string to Select, where one returns the
' first match and the other copies every match into a new table. The Param functions produce
' exact-value parameters and the LikeParam functions produce '%'-wrapped pattern values, all named
' '@' plus the column name. clsDtAgent keeps its DataColumn objects in fields that InitVars fills
' by name, and Clone and the serialization constructor call InitVars once the columns exist.
Imports System.Data.SqlClient
Imports Extensions

Partial Friend NotInheritable Class clsDbAgent


#Region " Lookup Functions "

    ''' <summary>
    ''' Builds one filter clause per parameter and returns the first row that satisfies all of them,
    ''' or Nothing when none does. With no parameters the joined filter is empty, and
    ''' DataTable.Select treats an empty filter as matching every row, so the table's first row
    ''' comes back and Nothing is returned only for an empty table. Any failure, including an
    ''' unsupported value type, reaches the caller as an ApplicationException wrapping the cause.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
           ByVal dtTable As clsDtAgent, _
           ByVal ParamArray aspParams() As SqlParameter) _
           As clsDrAgent

        ' Clauses are gathered here and joined only after every parameter has been checked, so one
        ' bad parameter stops the lookup before Select runs.
        Dim lstCriteria As New List(Of String)

        Try
            ' Build criteria list
            For Each spParam As SqlParameter In aspParams

                ' The '@' check guarantees that Substring(1) below strips exactly that prefix, so
                ' a parameter named '@fldAgentCode' filters the column fldAgentCode.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If

                ' The order of these tests matters: strings are tested before IsNumeric, which
                ' accepts numeric text, so a string value "123" stays quoted as '123'. Single
                ' quotes are doubled so a value such as Bob's becomes fldAgentName = 'Bob''s' and
                ' does not end the literal early.
                If TypeOf spParam.Value Is System.String Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = '" & _
                                    CStr(spParam.Value).Replace("'", "''") & _
                                    "'")

                ElseIf TypeOf spParam.Value Is System.Boolean Then
                    ' CStr of a Boolean yields True or False, which the filter syntax reads as a
                    ' boolean literal, for example fldAgentActive = True.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = " & _
                                    CStr(CBool(spParam.Value)))

                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    ' The filter syntax delimits dates with '#'. Passing the invariant
                    ' DateTimeFormat as the provider keeps '/' and ':' as literal separators under
                    ' any current culture, and the seven fraction digits carry the full tick
                    ' precision into the equality test.
                    lstCriteria.Add( _
                            String.Format( _
                            System.Globalization.CultureInfo. _
                            InvariantCulture.DateTimeFormat(), _
                            spParam.ParameterName.Substring(1 _
                            ) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant NumberFormat writes '.' as the decimal point, so 1.5 becomes
                    ' "= 1.5" and not "= 1,5" under a comma culture; an ID of 42 from
                    ' ParamfldAgentID becomes fldAgentID = 42.
                    lstCriteria.Add( _
                            String.Format( _
                            System.Globalization.CultureInfo. _
                            InvariantCulture.NumberFormat(), _
                            spParam.ParameterName.Substring(1 _
                            ) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then
                    ' A Guid is written in its default hyphenated text form inside single quotes.
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = '" & _
                                    CType(spParam.Value, System.Guid). _
                                            ToString() & _
                                    "'")
                Else
                    ' A DBNull value, as produced by ParamfldAgentAttacheCode(Nothing), matches
                    ' none of the tests and lands here. A value of Nothing also lands here, but
                    ' GetType then raises NullReferenceException, which the outer Catch wraps
                    ' instead of this message.
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & _
                            spParam.Value.GetType().ToString() & _
                            "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Now select the rows
            Dim rowMatches() As clsDrAgent
            ' Joining with AND means every parameter must match; two parameters give, for example,
            ' "fldAgentCode = 'A1' AND fldAgentActive = True".
            rowMatches = CType(dtTable.Select( _
                  String.Join(" AND ", lstCriteria.ToArray())), clsDrAgent())

            ' Return row if record found
            If rowMatches Is Nothing OrElse rowMatches.Length = 0 Then
                ' No match is reported as Nothing rather than an exception, so callers must test
                ' the result.
                Return Nothing
            Else
                ' Only the first element of the match array is returned; any further matches are
                ' ignored.
                Return rowMatches(0)
            End If

        Catch exThread As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the general handler below does not
            ' wrap it.
            Throw
        Catch ex As Exception
            ' Every other failure is rewrapped with the method name, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException( _
               "clsDbAgent.LookupDataRowFromTable: " & _
                     "Error filtering data in table ""Agent"": " & _
                     ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same criteria rules as LookupDataRowFromTable but returns a new table holding
    ''' copies of every match. The result is an empty table, not Nothing, when nothing matches, and
    ''' a copy of every row when no parameters are given.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
           ByVal dtTable As clsDtAgent, _
           ByVal ParamArray aspParams() As SqlParameter) _
           As clsDtAgent

        Dim lstCriteria As New List(Of String)

        Try
            Dim dtResult As New clsDtAgent
            ' Build criteria list
            For Each spParam As SqlParameter In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. " & _
                            "Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is System.String Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = '" & _
                                    CStr(spParam.Value).Replace("'", "''") & _
                                    "'")

                ElseIf TypeOf spParam.Value Is System.Boolean Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = " & _
                                    CStr(CBool(spParam.Value)))

                ElseIf TypeOf spParam.Value Is System.DateTime Then
                    lstCriteria.Add( _
                            String.Format( _
                            System.Globalization.CultureInfo. _
                            InvariantCulture.DateTimeFormat(), _
                            spParam.ParameterName.Substring(1 _
                            ) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

                ElseIf IsNumeric(spParam.Value) Then
                    lstCriteria.Add( _
                            String.Format( _
                            System.Globalization.CultureInfo. _
                            InvariantCulture.NumberFormat(), _
                            spParam.ParameterName.Substring(1 _
                            ) & " = {0}", spParam.Value))

                ElseIf TypeOf spParam.Value Is System.Guid Then
                    lstCriteria.Add(spParam.ParameterName.Substring(1) & _
                                    " = '" & _
                                    CType(spParam.Value, System.Guid). _
                                            ToString() & _
                                    "'")
                Else
                    Throw New ApplicationException( _
                            "Cannot select by data type '" & _
                            spParam.Value.GetType().ToString() & _
                            "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Now select the rows
            Dim rowMatches() As clsDrAgent
            ' Select runs against dtTable itself; the rows it returns still belong to dtTable.
            rowMatches = CType(dtTable.Select( _
                  String.Join(" AND ", lstCriteria.ToArray())), clsDrAgent())

            ' Append rows to table if record found
            If rowMatches IsNot Nothing Then
                For Each dr As clsDrAgent In rowMatches
                    ' ImportRow copies each row's values and row state into dtResult, so the rows
                    ' in dtTable stay where they are and edits to the returned rows do not reach
                    ' the source table.
                    dtResult.ImportRow(dr)
                Next
            End If

            Return dtResult
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
               "clsDbAgent.LookupDataTableFromTable: " & _
                     "Error filtering data in table ""Agent"": " & _
                     ex.Message, ex)
        End Try
    End Function
#End Region

#Region " Parameter Functions "

    ''' <summary>
    ''' SqlDbType is set explicitly, so the parameter's type does not depend on inference from its
    ''' value; BigInt matches the Int64 argument.
    ''' </summary>
    Friend Shared Function ParamfldAgentID( _
            ByVal lngfldAgentID As Int64) _
            As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentID"
        spParam.SqlDbType = SqlDbType.BigInt
        spParam.Value = lngfldAgentID

        Return spParam
    End Function

    ''' <summary>
    ''' Exact-value string parameter. VarChar is set explicitly because a .NET String would
    ''' otherwise be inferred as NVarChar. Because the name is '@' plus the column name, the object
    ''' can also be passed to the lookup functions.
    ''' </summary>
    Friend Shared Function ParamfldAgentCode( _
        ByVal strfldAgentCode As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentCode"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentCode

        Return spParam
    End Function

    ''' <summary>
    ''' Shares its name and type with ParamfldAgentCode; only the value differs, being a pattern
    ''' rather than the plain text.
    ''' </summary>
    Friend Shared Function LikeParamfldAgentCode( _
       ByVal strfldAgentCode As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentCode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in '%' so it matches anywhere in the field. A '%', '_' or '[' typed
        ' by the user becomes '[%]', '[_]' or '[[]' and matches literally, e.g. 5% becomes %5[%]%.
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentCode) & "%"

        Return spParam
    End Function

    ''' <summary>
    ''' Each following Param and LikeParam pair repeats the scheme of the fldAgentCode pair for its
    ''' own column.
    ''' </summary>
    Friend Shared Function ParamfldAgentName( _
        ByVal strfldAgentName As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentName"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentName

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentName( _
       ByVal strfldAgentName As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentName"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentName) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentAddress( _
        ByVal strfldAgentAddress As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentAddress"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentAddress

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentAddress( _
       ByVal strfldAgentAddress As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentAddress"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentAddress) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentCity( _
        ByVal strfldAgentCity As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentCity"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentCity

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentCity( _
       ByVal strfldAgentCity As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentCity"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentCity) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentState( _
        ByVal strfldAgentState As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentState"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentState

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentState( _
       ByVal strfldAgentState As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentState"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentState) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentPostcode( _
        ByVal strfldAgentPostcode As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentPostcode"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentPostcode

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentPostcode( _
       ByVal strfldAgentPostcode As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentPostcode"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentPostcode) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentTel( _
        ByVal strfldAgentTel As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentTel"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentTel

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentTel( _
       ByVal strfldAgentTel As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentTel"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentTel) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentFax( _
        ByVal strfldAgentFax As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentFax"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentFax

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentFax( _
       ByVal strfldAgentFax As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentFax"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentFax) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentEmail( _
        ByVal strfldAgentEmail As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentEmail"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentEmail

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentEmail( _
       ByVal strfldAgentEmail As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentEmail"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentEmail) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentWeb( _
        ByVal strfldAgentWeb As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentWeb"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentWeb

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentWeb( _
       ByVal strfldAgentWeb As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentWeb"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentWeb) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentABN( _
        ByVal strfldAgentABN As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentABN"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentABN

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentABN( _
       ByVal strfldAgentABN As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentABN"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentABN) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentContact1( _
        ByVal strfldAgentContact1 As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentContact1"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentContact1

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentContact1( _
       ByVal strfldAgentContact1 As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentContact1"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentContact1) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentContact2( _
        ByVal strfldAgentContact2 As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentContact2"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldAgentContact2

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentContact2( _
       ByVal strfldAgentContact2 As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentContact2"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentContact2) & "%"

        Return spParam
    End Function

    ''' <summary>
    ''' Bit matches the Boolean argument; in the lookup functions this value becomes a clause such
    ''' as fldAgentActive = False.
    ''' </summary>
    Friend Shared Function ParamfldAgentActive( _
        ByVal blnfldAgentActive As Boolean) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentActive"
        spParam.SqlDbType = SqlDbType.Bit
        spParam.Value = blnfldAgentActive

        Return spParam
    End Function

    Friend Shared Function ParamfldAgentAttacheCode( _
        ByVal strfldAgentAttacheCode As String) _
        As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentAttacheCode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' This is the only builder that maps Nothing to DBNull.Value, which ADO.NET sends as SQL
        ' NULL; the lookup functions reject a DBNull value with their unsupported-type error.
        If strfldAgentAttacheCode Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldAgentAttacheCode
        End If

        Return spParam
    End Function

    Friend Shared Function LikeParamfldAgentAttacheCode( _
       ByVal strfldAgentAttacheCode As String) _
       As SqlParameter

        Dim spParam As New SqlParameter

        spParam.ParameterName = "@fldAgentAttacheCode"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldAgentAttacheCode) & "%"

        Return spParam
    End Function
#End Region


    Partial Friend Class clsDtAgent
        Inherits TypedTableBase(Of clsDrAgent)

        ''' <summary>
        ''' Cached column objects, filled by InitVars through name lookups and returned by the
        ''' Column properties below.
        ''' </summary>
        Private m_dcfldAgentID As DataColumn
        Private m_dcfldAgentCode As DataColumn
        Private m_dcfldAgentName As DataColumn
        Private m_dcfldAgentAddress As DataColumn
        Private m_dcfldAgentCity As DataColumn
        Private m_dcfldAgentState As DataColumn
        Private m_dcfldAgentPostcode As DataColumn
        Private m_dcfldAgentTel As DataColumn
        Private m_dcfldAgentFax As DataColumn
        Private m_dcfldAgentEmail As DataColumn
        Private m_dcfldAgentWeb As DataColumn
        Private m_dcfldAgentABN As DataColumn
        Private m_dcfldAgentContact1 As DataColumn
        Private m_dcfldAgentContact2 As DataColumn
        Private m_dcfldAgentActive As DataColumn
        Private m_dcfldAgentAttacheCode As DataColumn

#Region " Constructors "
        ''' <summary>
        ''' Names the table "Agent" and runs InitClass between BeginInit and EndInit, so the
        ''' DataTable defers its initialization work until EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Agent"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table, setting CaseSensitive, Locale and
        ''' Namespace only where they differ from that table's DataSet so inherited values stay
        ''' inherited. The table must belong to a DataSet, because table.DataSet is read without a
        ''' check; locales are compared by their name strings.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the table from serialized data, and InitVars then binds
        ''' the cached column fields to the restored columns.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub
#End Region

#Region " Column Accessors "
        ''' <summary>
        ''' Each accessor returns the field InitVars set, which is Nothing until InitVars has run on
        ''' this instance.
        ''' </summary>
        Public ReadOnly Property fldAgentIDColumn() As DataColumn
            Get
                Return m_dcfldAgentID
            End Get
        End Property

        Public ReadOnly Property fldAgentCodeColumn() As DataColumn
            Get
                Return m_dcfldAgentCode
            End Get
        End Property

        Public ReadOnly Property fldAgentNameColumn() As DataColumn
            Get
                Return m_dcfldAgentName
            End Get
        End Property

        Public ReadOnly Property fldAgentAddressColumn() As DataColumn
            Get
                Return m_dcfldAgentAddress
            End Get
        End Property

        Public ReadOnly Property fldAgentCityColumn() As DataColumn
            Get
                Return m_dcfldAgentCity
            End Get
        End Property

        Public ReadOnly Property fldAgentStateColumn() As DataColumn
            Get
                Return m_dcfldAgentState
            End Get
        End Property

        Public ReadOnly Property fldAgentPostcodeColumn() As DataColumn
            Get
                Return m_dcfldAgentPostcode
            End Get
        End Property

        Public ReadOnly Property fldAgentTelColumn() As DataColumn
            Get
                Return m_dcfldAgentTel
            End Get
        End Property

        Public ReadOnly Property fldAgentFaxColumn() As DataColumn
            Get
                Return m_dcfldAgentFax
            End Get
        End Property

        Public ReadOnly Property fldAgentEmailColumn() As DataColumn
            Get
                Return m_dcfldAgentEmail
            End Get
        End Property

        Public ReadOnly Property fldAgentWebColumn() As DataColumn
            Get
                Return m_dcfldAgentWeb
            End Get
        End Property

        Public ReadOnly Property fldAgentABNColumn() As DataColumn
            Get
                Return m_dcfldAgentABN
            End Get
        End Property

        Public ReadOnly Property fldAgentContact1Column() As DataColumn
            Get
                Return m_dcfldAgentContact1
            End Get
        End Property

        Public ReadOnly Property fldAgentContact2Column() As DataColumn
            Get
                Return m_dcfldAgentContact2
            End Get
        End Property

        Public ReadOnly Property fldAgentActiveColumn() As DataColumn
            Get
                Return m_dcfldAgentActive
            End Get
        End Property

        Public ReadOnly Property fldAgentAttacheCodeColumn() As DataColumn
            Get
                Return m_dcfldAgentAttacheCode
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted that have not yet been accepted, so this count
        ''' can exceed the number of live rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast requires the stored row to be a clsDrAgent; an index outside 0 to Count - 1
        ''' throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrAgent
            Get
                Return CType(Me.Rows(index), clsDrAgent)
            End Get
        End Property

        Public Event AgentRowChanging As AgentRowChangeEventHandler

        Public Event AgentRowChanged As AgentRowChangeEventHandler

        Public Event AgentRowDeleting As AgentRowChangeEventHandler

        Public Event AgentRowDeleted As AgentRowChangeEventHandler

        ''' <summary>
        ''' Rows.Add throws ArgumentException if the row already belongs to another table, so the
        ''' row should come from this table's NewRow.
        ''' </summary>
        Public Overloads Sub AddAgentRow(ByVal row As clsDrAgent)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddAgentRow( _
                ByVal fldAgentID As Int64, _
                ByVal fldAgentCode As String, _
                ByVal fldAgentName As String, _
                ByVal fldAgentAddress As String, _
                ByVal fldAgentCity As String, _
                ByVal fldAgentState As String, _
                ByVal fldAgentPostcode As String, _
                ByVal fldAgentTel As String, _
                ByVal fldAgentFax As String, _
                ByVal fldAgentEmail As String, _
                ByVal fldAgentWeb As String, _
                ByVal fldAgentABN As String, _
                ByVal fldAgentContact1 As String, _
                ByVal fldAgentContact2 As String, _
                ByVal fldAgentActive As Boolean, _
                ByVal fldAgentAttacheCode As String _
                ) As clsDrAgent
            ' The cast requires NewRow on this table to create clsDrAgent rows.
            Dim rowclsDrAgent As clsDrAgent = CType(Me.NewRow, clsDrAgent)
            Dim aobjItems() As Object = New Object() { _
                        fldAgentID, _
                        fldAgentCode, _
                        fldAgentName, _
                        fldAgentAddress, _
                        fldAgentCity, _
                        fldAgentState, _
                        fldAgentPostcode, _
                        fldAgentTel, _
                        fldAgentFax, _
                        fldAgentEmail, _
                        fldAgentWeb, _
                        fldAgentABN, _
                        fldAgentContact1, _
                        fldAgentContact2, _
                        fldAgentActive, _
                        fldAgentAttacheCode _
                        }

            ' ItemArray assigns values by position, so the order of aobjItems must match the
            ' table's column order; fldAgentActive, the fifteenth value, goes into the fifteenth
            ' column. Values are set before Rows.Add, so the row is complete when it is added.
            rowclsDrAgent.ItemArray = aobjItems
            Me.Rows.Add(rowclsDrAgent)
            Return rowclsDrAgent
        End Function

        ''' <summary>
        ''' MyBase.Clone copies the schema but not the rows and creates the new instance through
        ''' CreateInstance. InitVars then points the clone's cached fields at its own columns
        ''' instead of leaving them Nothing.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtAgent = CType(MyBase.Clone(), clsDtAgent)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Returning clsDtAgent here makes Clone and other base-class copy operations produce this
        ''' typed table rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtAgent()
        End Function

        ''' <summary>
        ''' Columns(name) returns Nothing for a name it does not hold, so a FieldName value that
        ''' matches no column leaves that field Nothing rather than raising an error.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldAgentID = Me.Columns(FieldNamefldAgentID)
            m_dcfldAgentCode = Me.Columns(FieldNamefldAgentCode)
            m_dcfldAgentName = Me.Columns(FieldNamefldAgentName)
            m_dcfldAgentAddress = Me.Columns(FieldNamefldAgentAddress)
            m_dcfldAgentCity = Me.Columns(FieldNamefldAgentCity)
            m_dcfldAgentState = Me.Columns(FieldNamefldAgentState)
            m_dcfldAgentPostcode = Me.Columns(FieldNamefldAgentPostcode)
            m_dcfldAgentTel = Me.Columns(FieldNamefldAgentTel)
            m_dcfldAgentFax = Me.Columns(FieldNamefldAgentFax)
            m_dcfldAgentEmail = Me.Columns(FieldNamefldAgentEmail)
            m_dcfldAgentWeb = Me.Columns(FieldNamefldAgentWeb)
            m_dcfldAgentABN = Me.Columns(FieldNamefldAgentABN)
            m_dcfldAgentContact1 = Me.Columns(FieldNamefldAgentContact1)
            m_dcfldAgentContact2 = Me.Columns(FieldNamefldAgentContact2)
            m_dcfldAgentActive = Me.Columns(FieldNamefldAgentActive)
            m_dcfldAgentAttacheCode = Me.Columns(FieldNamefldAgentAttacheCode)
        End Sub

    End Class

End Class
