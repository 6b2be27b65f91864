Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbLot

#Region " Parameters "
    ''' <summary>
    ''' Each call builds a new SqlParameter, so no parameter object is shared between commands. A
    ''' SqlParameter can sit in only one parameter collection at a time, so callers need a fresh one
    ''' per command.
    ''' </summary>
    Friend Shared Function ParamfldLotFileMSA(ByVal strfldLotFileMSA As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        ' The SQL text must use this exact placeholder name, including the leading @, or the
        ' command fails when it runs because the value is never bound.
        rparam.ParameterName = "@fldLotFileMSA"
        ' VarChar is the non-Unicode string type, so characters the column's code page cannot hold
        ' may not survive the round trip.
        rparam.SqlDbType = SqlDbType.VarChar
        ' Nothing is sent as SQL NULL. An empty string is not Nothing, so it is stored as an empty
        ' string and not as NULL. No Size is set, so the parameter length is taken from the value.
        If strfldLotFileMSA Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldLotFileMSA
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' Unlike the plain builder, there is no Nothing check here, so the value is always a pattern
    ''' string built from the input and never DBNull.
    ''' </summary>
    Friend Shared Function LikeParamfldLotFileMSA(ByVal strfldLotFileMSA As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        ' The name is the same as the plain parameter's. The SQL text must pair this parameter
        ' with a LIKE comparison, while the plain one suits an equality test on the same
        ' placeholder.
        rparam.ParameterName = "@fldLotFileMSA"
        rparam.SqlDbType = SqlDbType.VarChar
        ' The pattern is wrapped in % on both sides, so this matches the value anywhere in the
        ' column. A literal % in the input is turned into [%] so LIKE treats it as a plain
        ' character rather than a wildcard. For example, "10%" becomes "%10[%]%". _ and [ are
        ' bracketed the same way. An empty string becomes "%%",
        ' which matches every non-NULL value.
        rparam.Value = "%" + EscapeLikeWildcards(strfldLotFileMSA) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' This follows the same rules as the other string builders: Nothing becomes DBNull, and any
    ''' other string, including an empty one, is sent as given.
    ''' </summary>
    Friend Shared Function ParamfldLotFileNVD(ByVal strfldLotFileNVD As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotFileNVD"
        rparam.SqlDbType = SqlDbType.VarChar
        ' The test is a reference check for Nothing only, so a string of spaces is sent unchanged
        ' and is not turned into NULL.
        If strfldLotFileNVD Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldLotFileNVD
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' This builds a contains-style pattern for the NVD file column. It gives a match wherever the
    ''' escaped input occurs inside the stored text.
    ''' </summary>
    Friend Shared Function LikeParamfldLotFileNVD(ByVal strfldLotFileNVD As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotFileNVD"
        rparam.SqlDbType = SqlDbType.VarChar
        ' Concatenating with + gives a string here. A caller passing "AB" gets the pattern "%AB%"
        ' after escaping, which matches "XABY" but not "A-B".
        rparam.Value = "%" + EscapeLikeWildcards(strfldLotFileNVD) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' Nothing is sent as SQL NULL, and any other string is passed through untouched under the
    ''' VarChar type.
    ''' </summary>
    Friend Shared Function ParamfldLotFileOrganic(ByVal strfldLotFileOrganic As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotFileOrganic"
        rparam.SqlDbType = SqlDbType.VarChar
        If strfldLotFileOrganic Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldLotFileOrganic
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' The input is escaped before the % wrappers are added. Adding the wrappers first would escape
    ''' them as well and turn the search into a literal match.
    ''' </summary>
    Friend Shared Function LikeParamfldLotFileOrganic(ByVal strfldLotFileOrganic As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotFileOrganic"
        rparam.SqlDbType = SqlDbType.VarChar
        rparam.Value = "%" + EscapeLikeWildcards(strfldLotFileOrganic) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' Without a value the parameter is sent as SQL NULL. The Money type keeps four decimal places,
    ''' and a value outside its range fails when the command runs, not here.
    ''' </summary>
    Friend Shared Function ParamfldLotLevyBIO(ByVal decfldLotLevyBIO As Nullable(Of Decimal)) As SqlClient.SqlParameter
        ' A new parameter is built on every call, like the other builders, so it can be added to
        ' any one command.
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotLevyBIO"
        rparam.SqlDbType = SqlDbType.Money
        ' Testing HasValue first keeps Nothing from reaching Value. A Nullable without a value is
        ' written as DBNull, not as 0.
        If Not decfldLotLevyBIO.HasValue Then
            rparam.Value = DBNull.Value
        Else
            ' Assigning a Nullable that has a value boxes the underlying Decimal, not the Nullable
            ' wrapper. The parameter therefore holds a plain Decimal such as 12.5D.
            rparam.Value = decfldLotLevyBIO
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' Without a value the parameter is sent as SQL NULL rather than as False, so a query can tell
    ''' "not set" apart from "no".
    ''' </summary>
    Friend Shared Function ParamfldLotExport(ByVal blnfldLotExport As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotExport"
        ' Bit takes True as 1 and False as 0 on the server, and DBNull covers the third, unset
        ' state.
        rparam.SqlDbType = SqlDbType.Bit
        If Not blnfldLotExport.HasValue Then
            rparam.Value = DBNull.Value
        Else
            ' The boxed value is a plain Boolean, because boxing a Nullable with a value drops the
            ' wrapper.
            rparam.Value = blnfldLotExport
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' Nothing becomes SQL NULL. Any other string, even "", is stored as text under VarChar with a
    ''' length inferred from the value.
    ''' </summary>
    Friend Shared Function ParamfldLotTimeOwned(ByVal strfldLotTimeOwned As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotTimeOwned"
        rparam.SqlDbType = SqlDbType.VarChar
        ' Only a missing reference maps to NULL. Callers that want blank input stored as NULL must
        ' pass Nothing themselves.
        If strfldLotTimeOwned Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldLotTimeOwned
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' The wrapped pattern matches the input anywhere in the column. For example "3" gives "%3%",
    ''' which matches "30", "13" and "3".
    ''' </summary>
    Friend Shared Function LikeParamfldLotTimeOwned(ByVal strfldLotTimeOwned As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotTimeOwned"
        rparam.SqlDbType = SqlDbType.VarChar
        ' Because the input is escaped first, characters typed by a user cannot widen the search
        ' into a wildcard match.
        rparam.Value = "%" + EscapeLikeWildcards(strfldLotTimeOwned) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' This keeps three states for the column: True becomes 1, False becomes 0, and no value
    ''' becomes NULL.
    ''' </summary>
    Friend Shared Function ParamfldLotVendorBread(ByVal blnfldLotVendorBread As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotVendorBread"
        ' Bit is the SQL type that fits a .NET Boolean, and the value is checked against it when
        ' the command runs.
        rparam.SqlDbType = SqlDbType.Bit
        If Not blnfldLotVendorBread.HasValue Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = blnfldLotVendorBread
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' This is the equality builder for the brand column. It sends Nothing as NULL and any other
    ''' string as given.
    ''' </summary>
    Friend Shared Function ParamfldLotBrand(ByVal strfldLotBrand As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotBrand"
        rparam.SqlDbType = SqlDbType.VarChar
        If strfldLotBrand Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldLotBrand
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' The pattern is for a LIKE comparison on the brand column. It must not be used with =, or the
    ''' % characters are compared literally.
    ''' </summary>
    Friend Shared Function LikeParamfldLotBrand(ByVal strfldLotBrand As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotBrand"
        rparam.SqlDbType = SqlDbType.VarChar
        ' An input of "ABC" becomes "%ABC%" once escaped, so rows such as "XABC" and "ABC1" both
        ' match.
        rparam.Value = "%" + EscapeLikeWildcards(strfldLotBrand) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' Without a value the flag is sent as NULL, so a query can tell an unset flag apart from
    ''' False.
    ''' </summary>
    Friend Shared Function ParamfldLotNLISUploaded(ByVal blnfldLotNLISUploaded As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotNLISUploaded"
        ' The Bit type makes the server receive 1 or 0, not the strings "True" or "False".
        rparam.SqlDbType = SqlDbType.Bit
        If Not blnfldLotNLISUploaded.HasValue Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = blnfldLotNLISUploaded
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' Nothing maps to DBNull, and every other string maps to itself under VarChar.
    ''' </summary>
    Friend Shared Function ParamfldMSAFeedType(ByVal strfldMSAFeedType As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSAFeedType"
        rparam.SqlDbType = SqlDbType.VarChar
        If strfldMSAFeedType Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldMSAFeedType
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' The pattern search wraps the escaped feed type in % on both sides, so it finds the text as a
    ''' substring of the column.
    ''' </summary>
    Friend Shared Function LikeParamfldMSAFeedType(ByVal strfldMSAFeedType As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSAFeedType"
        rparam.SqlDbType = SqlDbType.VarChar
        ' Escaping runs before the wrappers are added, so only the outer two % characters act as
        ' wildcards.
        rparam.Value = "%" + EscapeLikeWildcards(strfldMSAFeedType) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' Without a value the parameter is sent as SQL NULL, so a missing day count is not the same as
    ''' zero days.
    ''' </summary>
    Friend Shared Function ParamfldMSANoDaysOnFeed(ByVal intfldMSANoDaysOnFeed As Nullable(Of Integer)) As SqlClient.SqlParameter
        ' A .NET Integer spans −2,147,483,648 to 2,147,483,647, which is exactly the SQL Int
        ' range, so no value can overflow the parameter type.
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSANoDaysOnFeed"
        rparam.SqlDbType = SqlDbType.Int
        If Not intfldMSANoDaysOnFeed.HasValue Then
            rparam.Value = DBNull.Value
        Else
            ' A value of 0 still has HasValue True, so it is sent as 0 and not as NULL.
            rparam.Value = intfldMSANoDaysOnFeed
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' This follows the same nullable-Integer pattern: no value sends NULL, and any value,
    ''' including 0 or a negative number, is sent as is.
    ''' </summary>
    Friend Shared Function ParamfldMSAVendorDecCount(ByVal intfldMSAVendorDecCount As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSAVendorDecCount"
        ' Int matches the Integer argument exactly, so any count the caller can pass fits the
        ' parameter.
        rparam.SqlDbType = SqlDbType.Int
        If Not intfldMSAVendorDecCount.HasValue Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = intfldMSAVendorDecCount
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' This parameter is typed BigInt to match the Long argument. An Int parameter would not hold
    ''' serial numbers above 2,147,483,647.
    ''' </summary>
    Friend Shared Function ParamfldMSAVendorDecSerial(ByVal lngfldMSAVendorDecSerial As Nullable(Of Long)) As SqlClient.SqlParameter
        ' A .NET Long and SQL BigInt both span −9,223,372,036,854,775,808 to
        ' 9,223,372,036,854,775,807, so every Long serial fits without conversion.
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSAVendorDecSerial"
        rparam.SqlDbType = SqlDbType.BigInt
        If Not lngfldMSAVendorDecSerial.HasValue Then
            rparam.Value = DBNull.Value
        Else
            ' The boxed value is a plain Long. For example 3000000000 is sent intact, where an Int
            ' parameter could not hold it.
            rparam.Value = lngfldMSAVendorDecSerial
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' Nothing becomes NULL, and any other prefix string is sent unchanged, including an empty one.
    ''' </summary>
    Friend Shared Function ParamfldMSANVDSNPrefix(ByVal strfldMSANVDSNPrefix As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSANVDSNPrefix"
        rparam.SqlDbType = SqlDbType.VarChar
        If strfldMSANVDSNPrefix Is Nothing Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = strfldMSANVDSNPrefix
        End If
        Return rparam
    End Function
    ''' <summary>
    ''' This turns a prefix string into a contains-style LIKE pattern. Because % is also placed in
    ''' front, it matches the text anywhere in the column, not only at the start.
    ''' </summary>
    Friend Shared Function LikeParamfldMSANVDSNPrefix(ByVal strfldMSANVDSNPrefix As String) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldMSANVDSNPrefix"
        rparam.SqlDbType = SqlDbType.VarChar
        ' For example "AB" gives "%AB%", which matches "XAB1" as well as "AB1".
        rparam.Value = "%" + EscapeLikeWildcards(strfldMSANVDSNPrefix) + "%"
        Return rparam
    End Function

    ''' <summary>
    ''' No value sends NULL and any Integer is sent as is. Zero and negative numbers are not
    ''' rejected here.
    ''' </summary>
    Friend Shared Function ParamfldLotLineNo(ByVal intfldLotLineNo As Nullable(Of Integer)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldLotLineNo"
        ' The Int type fits the Integer argument across its whole range.
        rparam.SqlDbType = SqlDbType.Int
        If Not intfldLotLineNo.HasValue Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = intfldLotLineNo
        End If
        Return rparam
    End Function

    ''' <summary>
    ''' The flag keeps three states: True as 1, False as 0 and NULL when the caller passes no value.
    ''' </summary>
    Friend Shared Function ParamfldEnableHideCredit(ByVal blnfldEnableHideCredit As Nullable(Of Boolean)) As SqlClient.SqlParameter
        Dim rparam As SqlClient.SqlParameter = New SqlClient.SqlParameter
        rparam.ParameterName = "@fldEnableHideCredit"
        ' Bit is the server type the Boolean maps onto, with the value checked when the command
        ' runs.
        rparam.SqlDbType = SqlDbType.Bit
        If Not blnfldEnableHideCredit.HasValue Then
            rparam.Value = DBNull.Value
        Else
            rparam.Value = blnfldEnableHideCredit
        End If
        Return rparam
    End Function

#End Region
    Partial Friend Class clsDtLot
        Inherits TypedTableBase(Of clsDrLot)

        ''' <summary>
        ''' The field order here follows the column properties below, one field per property.
        ''' </summary>
        Private m_dcfldLotID As DataColumn
        Private m_dcfldDate As DataColumn
        Private m_dcfldLotNumber As DataColumn
        Private m_dcfldDeliveryDate As DataColumn
        Private m_dcfldPen As DataColumn
        Private m_dcfldProducerID As DataColumn
        Private m_dcfldAgentID As DataColumn
        Private m_dcfldNLISMode As DataColumn
        Private m_dcfldSpecieCode As DataColumn
        Private m_dcfldGradeFedCode As DataColumn
        Private m_dcfldHeadCount As DataColumn
        Private m_dcfldHeadCondemned As DataColumn
        Private m_dcfldHeadDOA As DataColumn
        Private m_dcfldTailtag As DataColumn
        Private m_dcfldTrim As DataColumn
        Private m_dcfldNote As DataColumn
        Private m_dcfldDefaultPriceKG As DataColumn
        Private m_dcfldGSTExempt As DataColumn
        Private m_dcfldLevyPerHead As DataColumn
        Private m_dcfldWeighBillNo As DataColumn
        Private m_dcfldMSANo As DataColumn
        Private m_dcfldMSABreedPerc As DataColumn
        Private m_dcfldMSAHGPStatus As DataColumn
        Private m_dcfldMSARinseFlush As DataColumn
        Private m_dcfldMSAMilkFedVealer As DataColumn
        Private m_dcfldMSAHungMethod As DataColumn
        Private m_dcfldLotProcessed As DataColumn
        Private m_dcfldLevyPecentage As DataColumn
        Private m_dcfldMSRequired As DataColumn
        Private m_dcfldLevyPerKilo As DataColumn
        Private m_dcfldTest As DataColumn
        Private m_dcfldComment As DataColumn
        Private m_dcfldLevyPHD As DataColumn
        Private m_dcfldHideCompanyID As DataColumn
        Private m_dcfldMSASaleyard As DataColumn
        Private m_dcfldProcessorID As DataColumn
        Private m_dcfldPrivateKill As DataColumn
        Private m_dcfldFemalePricePenalty As DataColumn
        Private m_dcfldLotOrganicRegistrtionNo As DataColumn
        Private m_dcfldLotServiceKill As DataColumn
        Private m_dcfldLotOrderNo As DataColumn
        Private m_dcfldLotAdjustmentNote As DataColumn
        Private m_dcfldLotAdjustmentPrice As DataColumn
        Private m_dcfldLotAdjustmentGST As DataColumn
        Private m_dcfldPricingCode As DataColumn
        ''' <summary>
        ''' From here to the end of the list, the fields are the columns that have parameter
        ''' builders in this file, in the same order as those builders.
        ''' </summary>
        Private m_dcfldLotFileMSA As DataColumn
        Private m_dcfldLotFileNVD As DataColumn
        Private m_dcfldLotFileOrganic As DataColumn
        Private m_dcfldLotLevyBIO As DataColumn
        Private m_dcfldLotExport As DataColumn
        Private m_dcfldLotTimeOwned As DataColumn
        Private m_dcfldLotVendorBread As DataColumn
        Private m_dcfldLotBrand As DataColumn
        Private m_dcfldLotNLISUploaded As DataColumn
        Private m_dcfldMSAFeedType As DataColumn
        Private m_dcfldMSANoDaysOnFeed As DataColumn
        Private m_dcfldMSAVendorDecCount As DataColumn
        Private m_dcfldMSAVendorDecSerial As DataColumn
        Private m_dcfldMSANVDSNPrefix As DataColumn
        Private m_dcfldLotLineNo As DataColumn
        ''' <summary>
        ''' The fields start as Nothing and are set only by the column setup that runs from the
        ''' constructors.
        ''' </summary>
        Private m_dcfldEnableHideCredit As DataColumn

        ''' <summary>
        ''' The table name "Lot" is set before column setup runs. Column setup happens between
        ''' BeginInit and EndInit, so initialisation finishes only once all the columns are in
        ''' place.
        ''' </summary>
        Public Sub New()
            ' The TypedTableBase base constructor runs first, so the table exists as an empty
            ' DataTable before any name or columns are given.
            MyBase.New()
            Me.TableName = "Lot"
            Me.BeginInit()
            ' Column setup runs while the table is in its init state. EndInit on the next line
            ' then completes the table's initialisation.
            Me.InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' This constructor does not create any columns; it copies only table-level settings. The
        ''' source table must belong to a DataSet, because its DataSet properties are read directly
        ''' and a table with no DataSet raises NullReferenceException.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            ' The name is copied before the other settings, so the new table keeps the source
            ' table's identity.
            Me.TableName = table.TableName
            ' The case-sensitivity setting is copied only when it differs from the owning DataSet.
            ' Otherwise the table keeps following the DataSet's setting.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their names, so two different CultureInfo objects with the
            ' same name count as equal and are not copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            ' The namespace is copied only when it differs from the DataSet's namespace. Otherwise
            ' the table keeps the namespace it inherits from the DataSet.
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied whatever their values, unlike the three
            ' settings above that are compared against the DataSet first.
            Me.Prefix = table.Prefix
            ' MinimumCapacity only sets how many rows the table makes room for up front. It does
            ' not limit how many rows can be added.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' This constructor is used for deserialization. The base constructor restores the table
        ''' from info; the private column fields are not set by it, and InitVars follows it.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base DataTable serialization constructor rebuilds the schema and rows from info
            ' before this class touches anything.
            MyBase.New(info, context)
            ' This runs after the base restore, because only then do the deserialized columns
            ' exist.
            Me.InitVars()
        End Sub
        ''' <summary>
        ''' Each column property returns the stored field directly, without a lookup by name, so it
        ''' gives whatever the field holds when it is read.
        ''' </summary>
        Public ReadOnly Property fldLotIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLotID
            End Get
        End Property
        Public ReadOnly Property fldDateColumn() As DataColumn
            Get
                Return Me.m_dcfldDate
            End Get
        End Property
        Public ReadOnly Property fldLotNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldLotNumber
            End Get
        End Property
        Public ReadOnly Property fldDeliveryDateColumn() As DataColumn
            Get
                Return Me.m_dcfldDeliveryDate
            End Get
        End Property
        Public ReadOnly Property fldPenColumn() As DataColumn
            Get
                Return Me.m_dcfldPen
            End Get
        End Property
        Public ReadOnly Property fldProducerIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProducerID
            End Get
        End Property
        Public ReadOnly Property fldAgentIDColumn() As DataColumn
            Get
                Return Me.m_dcfldAgentID
            End Get
        End Property
        Public ReadOnly Property fldNLISModeColumn() As DataColumn
            Get
                Return Me.m_dcfldNLISMode
            End Get
        End Property
        Public ReadOnly Property fldSpecieCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSpecieCode
            End Get
        End Property
        Public ReadOnly Property fldGradeFedCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldGradeFedCode
            End Get
        End Property
        Public ReadOnly Property fldHeadCountColumn() As DataColumn
            Get
                Return Me.m_dcfldHeadCount
            End Get
        End Property
        Public ReadOnly Property fldHeadCondemnedColumn() As DataColumn
            Get
                Return Me.m_dcfldHeadCondemned
            End Get
        End Property
        Public ReadOnly Property fldHeadDOAColumn() As DataColumn
            Get
                Return Me.m_dcfldHeadDOA
            End Get
        End Property
        Public ReadOnly Property fldTailtagColumn() As DataColumn
            Get
                Return Me.m_dcfldTailtag
            End Get
        End Property
        Public ReadOnly Property fldTrimColumn() As DataColumn
            Get
                Return Me.m_dcfldTrim
            End Get
        End Property
        Public ReadOnly Property fldNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldNote
            End Get
        End Property
        Public ReadOnly Property fldDefaultPriceKGColumn() As DataColumn
            Get
                Return Me.m_dcfldDefaultPriceKG
            End Get
        End Property
        Public ReadOnly Property fldGSTExemptColumn() As DataColumn
            Get
                Return Me.m_dcfldGSTExempt
            End Get
        End Property
        Public ReadOnly Property fldLevyPerHeadColumn() As DataColumn
            Get
                Return Me.m_dcfldLevyPerHead
            End Get
        End Property
        Public ReadOnly Property fldWeighBillNoColumn() As DataColumn
            Get
                Return Me.m_dcfldWeighBillNo
            End Get
        End Property
        Public ReadOnly Property fldMSANoColumn() As DataColumn
            Get
                Return Me.m_dcfldMSANo
            End Get
        End Property
        Public ReadOnly Property fldMSABreedPercColumn() As DataColumn
            Get
                Return Me.m_dcfldMSABreedPerc
            End Get
        End Property
        Public ReadOnly Property fldMSAHGPStatusColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAHGPStatus
            End Get
        End Property
        Public ReadOnly Property fldMSARinseFlushColumn() As DataColumn
            Get
                Return Me.m_dcfldMSARinseFlush
            End Get
        End Property
        Public ReadOnly Property fldMSAMilkFedVealerColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMilkFedVealer
            End Get
        End Property
        Public ReadOnly Property fldMSAHungMethodColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAHungMethod
            End Get
        End Property
        Public ReadOnly Property fldLotProcessedColumn() As DataColumn
            Get
                Return Me.m_dcfldLotProcessed
            End Get
        End Property
        Public ReadOnly Property fldLevyPecentageColumn() As DataColumn
            Get
                Return Me.m_dcfldLevyPecentage
            End Get
        End Property
        Public ReadOnly Property fldMSRequiredColumn() As DataColumn
            Get
                Return Me.m_dcfldMSRequired
            End Get
        End Property
        Public ReadOnly Property fldLevyPerKiloColumn() As DataColumn
            Get
                Return Me.m_dcfldLevyPerKilo
            End Get
        End Property
        Public ReadOnly Property fldTestColumn() As DataColumn
            Get
                Return Me.m_dcfldTest
            End Get
        End Property
        Public ReadOnly Property fldCommentColumn() As DataColumn
            Get
                Return Me.m_dcfldComment
            End Get
        End Property
        Public ReadOnly Property fldLevyPHDColumn() As DataColumn
            Get
                Return Me.m_dcfldLevyPHD
            End Get
        End Property
        Public ReadOnly Property fldHideCompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcfldHideCompanyID
            End Get
        End Property
        Public ReadOnly Property fldMSASaleyardColumn() As DataColumn
            Get
                Return Me.m_dcfldMSASaleyard
            End Get
        End Property
        Public ReadOnly Property fldProcessorIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProcessorID
            End Get
        End Property
        Public ReadOnly Property fldPrivateKillColumn() As DataColumn
            Get
                Return Me.m_dcfldPrivateKill
            End Get
        End Property
        Public ReadOnly Property fldFemalePricePenaltyColumn() As DataColumn
            Get
                Return Me.m_dcfldFemalePricePenalty
            End Get
        End Property
        Public ReadOnly Property fldLotOrganicRegistrtionNoColumn() As DataColumn
            Get
                Return Me.m_dcfldLotOrganicRegistrtionNo
            End Get
        End Property
        Public ReadOnly Property fldLotServiceKillColumn() As DataColumn
            Get
                Return Me.m_dcfldLotServiceKill
            End Get
        End Property
        Public ReadOnly Property fldLotOrderNoColumn() As DataColumn
            Get
                Return Me.m_dcfldLotOrderNo
            End Get
        End Property
        Public ReadOnly Property fldLotAdjustmentNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldLotAdjustmentNote
            End Get
        End Property
        Public ReadOnly Property fldLotAdjustmentPriceColumn() As DataColumn
            Get
                Return Me.m_dcfldLotAdjustmentPrice
            End Get
        End Property
        Public ReadOnly Property fldLotAdjustmentGSTColumn() As DataColumn
            Get
                Return Me.m_dcfldLotAdjustmentGST
            End Get
        End Property
        Public ReadOnly Property fldPricingCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldPricingCode
            End Get
        End Property
        ''' <summary>
        ''' This returns the field for the MSA file column, which has both equality and LIKE
        ''' parameter builders in this file.
        ''' </summary>
        Public ReadOnly Property fldLotFileMSAColumn() As DataColumn
            Get
                Return Me.m_dcfldLotFileMSA
            End Get
        End Property
        Public ReadOnly Property fldLotFileNVDColumn() As DataColumn
            Get
                Return Me.m_dcfldLotFileNVD
            End Get
        End Property
        Public ReadOnly Property fldLotFileOrganicColumn() As DataColumn
            Get
                Return Me.m_dcfldLotFileOrganic
            End Get
        End Property
        ''' <summary>
        ''' This returns the field for the BIO levy column, whose parameter builder in this file
        ''' uses the SQL Money type.
        ''' </summary>
        Public ReadOnly Property fldLotLevyBIOColumn() As DataColumn
            Get
                Return Me.m_dcfldLotLevyBIO
            End Get
        End Property
        Public ReadOnly Property fldLotExportColumn() As DataColumn
            Get
                Return Me.m_dcfldLotExport
            End Get
        End Property
        Public ReadOnly Property fldLotTimeOwnedColumn() As DataColumn
            Get
                Return Me.m_dcfldLotTimeOwned
            End Get
        End Property
        Public ReadOnly Property fldLotVendorBreadColumn() As DataColumn
            Get
                Return Me.m_dcfldLotVendorBread
            End Get
        End Property
        Public ReadOnly Property fldLotBrandColumn() As DataColumn
            Get
                Return Me.m_dcfldLotBrand
            End Get
        End Property
        Public ReadOnly Property fldLotNLISUploadedColumn() As DataColumn
            Get
                Return Me.m_dcfldLotNLISUploaded
            End Get
        End Property
        Public ReadOnly Property fldMSAFeedTypeColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAFeedType
            End Get
        End Property
        Public ReadOnly Property fldMSANoDaysOnFeedColumn() As DataColumn
            Get
                Return Me.m_dcfldMSANoDaysOnFeed
            End Get
        End Property
        Public ReadOnly Property fldMSAVendorDecCountColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAVendorDecCount
            End Get
        End Property
        ''' <summary>
        ''' This returns the field for the serial column, whose parameter builder in this file uses
        ''' BigInt to match a Long.
        ''' </summary>
        Public ReadOnly Property fldMSAVendorDecSerialColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAVendorDecSerial
            End Get
        End Property
        Public ReadOnly Property fldMSANVDSNPrefixColumn() As DataColumn
            Get
                Return Me.m_dcfldMSANVDSNPrefix
            End Get
        End Property
        Public ReadOnly Property fldLotLineNoColumn() As DataColumn
            Get
                Return Me.m_dcfldLotLineNo
            End Get
        End Property
        ''' <summary>
        ''' This is the last column property and follows the same pattern: it returns the stored
        ''' field as it stands.
        ''' </summary>
        Public ReadOnly Property fldEnableHideCreditColumn() As DataColumn
            Get
                Return Me.m_dcfldEnableHideCredit
            End Get
        End Property
        ''' <summary>
        ''' This returns the same number as Rows.Count, including rows marked as deleted that have
        ''' not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' The index runs from 0 to Count - 1, and an index outside that range throws an exception.
        ''' The cast holds only for rows of type clsDrLot.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrLot
            Get
                Return CType(Me.Rows(index), clsDrLot)
            End Get
        End Property
        ''' <summary>
        ''' These four events all share the LotRowChangeEventHandler signature, so a single handler
        ''' can subscribe to any of them.
        ''' </summary>
        Public Event LotRowChanging As LotRowChangeEventHandler
        Public Event LotRowChanged As LotRowChangeEventHandler
        Public Event LotRowDeleting As LotRowChangeEventHandler
        Public Event LotRowDeleted As LotRowChangeEventHandler
        ''' <summary>
        ''' The row must be new and not yet in any table. DataRowCollection.Add throws
        ''' ArgumentException for a row from another table or a row already in this one.
        ''' </summary>
        Public Overloads Sub AddLotRow(ByVal row As clsDrLot)
            ' DataRowCollection.Add also checks constraints. A null in a column that disallows
            ' nulls, or a duplicate in a unique column, throws here and the row is not added.
            Me.Rows.Add(row)
        End Sub
    End Class

End Class
