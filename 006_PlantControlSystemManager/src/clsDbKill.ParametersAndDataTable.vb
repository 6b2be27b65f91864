' Builds typed SqlParameter objects for the Kill columns and declares the typed DataTable that
' holds Kill rows. Each Param builder turns an unset nullable or a Nothing string into
' DBNull.Value and otherwise passes the value through with a fixed SqlDbType. The text columns
' also get a Like builder that wraps an escaped copy of the input in % for substring search, under
' the same parameter name. clsDtKill, nested in clsDbKill, keeps one DataColumn field per Kill
' column and exposes each through a read-only property, along with a row count and a typed
' indexer. The builders share no state: every call returns a new parameter for the caller to add
' to its own command.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbKill

    ''' <summary>
    ''' Int16? maps to SmallInt, whose range (-32768 to 32767) equals Int16's, so any value binds
    ''' without overflow. HasValue decides NULL versus a number, so Nothing is stored as SQL NULL
    ''' and 0 is stored as 0; the two are never merged.
    ''' </summary>
    Friend Shared Function ParamfldMSARib(ByVal shtfldMSARib As Int16?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSARib"
        Paramfld.SqlDbType = SqlDbType.SmallInt
        If Not shtfldMSARib.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = shtfldMSARib
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' The ParameterName, including the @, must match the placeholder in the caller's SQL text
    ''' exactly, or the command fails with an undeclared variable. The NULL handling is the same as
    ''' ParamfldMSARib.
    ''' </summary>
    Friend Shared Function ParamfldMSARibFat(ByVal shtfldMSARibFat As Int16?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSARibFat"
        Paramfld.SqlDbType = SqlDbType.SmallInt
        If Not shtfldMSARibFat.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = shtfldMSARibFat
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Same SmallInt pattern: Nothing gives NULL, and any Int16 value passes through unchanged.
    ''' </summary>
    Friend Shared Function ParamfldMSAEMA(ByVal shtfldMSAEMA As Int16?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAEMA"
        Paramfld.SqlDbType = SqlDbType.SmallInt
        If Not shtfldMSAEMA.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = shtfldMSAEMA
        End If
        Return Paramfld
    End Function
    Friend Shared Function ParamfldMSAFatColour(ByVal shtfldMSAFatColour As Int16?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAFatColour"
        Paramfld.SqlDbType = SqlDbType.SmallInt
        If Not shtfldMSAFatColour.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = shtfldMSAFatColour
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' The column is typed as Money, which holds four decimal places. A value of 4.12345 therefore
    ''' keeps only four decimals once it is stored, and Nothing still gives NULL.
    ''' </summary>
    Friend Shared Function ParamfldMSALoinTemp(ByVal decfldMSALoinTemp As Decimal?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSALoinTemp"
        Paramfld.SqlDbType = SqlDbType.Money
        If Not decfldMSALoinTemp.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = decfldMSALoinTemp
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Only Nothing becomes NULL. An empty string is sent as an empty string, so "" and Nothing
    ''' give different rows in both inserts and "=" comparisons. Size is not set, so ADO.NET takes
    ''' it from the length of the value.
    ''' </summary>
    Friend Shared Function ParamfldMSAGrader(ByVal strfldMSAGrader As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAGrader"
        Paramfld.SqlDbType = SqlDbType.VarChar
        If strfldMSAGrader Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldMSAGrader
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Uses the same name as ParamfldMSAGrader, so one SQL placeholder can take either builder and
    ''' the caller picks one per command. An empty input becomes "%%", which matches every non-NULL
    ''' grader value.
    ''' </summary>
    Friend Shared Function LikeParamfldMSAGrader(ByVal strfldMSAGrader As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldMSAGrader"
        Param.SqlDbType = SqlDbType.VarChar
        ' The input is wrapped in % on both sides, so the LIKE matches the grader text anywhere in
        ' the column. Each %, _ or [ typed by the user becomes [%], [_] or [[] and matches only
        ' itself. Example: "50%" is sent as "%50[%]%". A Nothing argument throws here, because
        ' there is no DBNull branch as in ParamfldMSAGrader.
        Param.Value = "%" & EscapeLikeWildcards(strfldMSAGrader) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' VarChar is non-Unicode, so characters outside the database code page may not survive the
    ''' round trip. Nothing gives NULL and "" stays an empty string.
    ''' </summary>
    Friend Shared Function ParamfldKillSex(ByVal strfldKillSex As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillSex"
        Paramfld.SqlDbType = SqlDbType.VarChar
        If strfldKillSex Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldKillSex
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' The value is wrapped on both sides. "M" becomes "%M%", which matches "M" itself and any
    ''' longer text that contains M anywhere.
    ''' </summary>
    Friend Shared Function LikeParamfldKillSex(ByVal strfldKillSex As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldKillSex"
        Param.SqlDbType = SqlDbType.VarChar
        Param.Value = "%" & EscapeLikeWildcards(strfldKillSex) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' Int32? maps to Int, and the two have the same range, so no value can overflow when it binds.
    ''' </summary>
    Friend Shared Function ParamfldMSAChainNo(ByVal intfldMSAChainNo As Int32?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAChainNo"
        Paramfld.SqlDbType = SqlDbType.Int
        If Not intfldMSAChainNo.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = intfldMSAChainNo
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Same Int pattern: Nothing gives NULL, otherwise the integer is passed as is.
    ''' </summary>
    Friend Shared Function ParamfldMSAHidePullerDamage(ByVal intfldMSAHidePullerDamage As Int32?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAHidePullerDamage"
        Paramfld.SqlDbType = SqlDbType.Int
        If Not intfldMSAHidePullerDamage.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = intfldMSAHidePullerDamage
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Same Int pattern as ParamfldMSAChainNo, including NULL for an unset value.
    ''' </summary>
    Friend Shared Function ParamfldMSAFailMisc(ByVal intfldMSAFailMisc As Int32?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAFailMisc"
        Paramfld.SqlDbType = SqlDbType.Int
        If Not intfldMSAFailMisc.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = intfldMSAFailMisc
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' An exact-match VarChar builder. Its Like counterpart below shares the parameter name.
    ''' </summary>
    Friend Shared Function ParamfldMSAButtShape(ByVal strfldMSAButtShape As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAButtShape"
        Paramfld.SqlDbType = SqlDbType.VarChar
        If strfldMSAButtShape Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldMSAButtShape
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' The text sent can be much longer than the input. Using the bracket escaping in the sibling
    ''' comments, "a_b" becomes "%a[_]b%": seven characters built from three.
    ''' </summary>
    Friend Shared Function LikeParamfldMSAButtShape(ByVal strfldMSAButtShape As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldMSAButtShape"
        Param.SqlDbType = SqlDbType.VarChar
        Param.Value = "%" & EscapeLikeWildcards(strfldMSAButtShape) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' Int pattern. An unset weight class is stored as NULL rather than any default number.
    ''' </summary>
    Friend Shared Function ParamfldMSAWeightClass(ByVal intfldMSAWeightClass As Int32?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAWeightClass"
        Paramfld.SqlDbType = SqlDbType.Int
        If Not intfldMSAWeightClass.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = intfldMSAWeightClass
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Int pattern, the same as the other Int32? builders.
    ''' </summary>
    Friend Shared Function ParamfldMSAIndex(ByVal intfldMSAIndex As Int32?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAIndex"
        Paramfld.SqlDbType = SqlDbType.Int
        If Not intfldMSAIndex.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = intfldMSAIndex
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' An exact VarChar builder. Nothing gives NULL and an empty string gives an empty string.
    ''' </summary>
    Friend Shared Function ParamfldMSAFatClass(ByVal strfldMSAFatClass As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldMSAFatClass"
        Paramfld.SqlDbType = SqlDbType.VarChar
        If strfldMSAFatClass Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldMSAFatClass
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' A substring-search builder with the same name as ParamfldMSAFatClass, so the SQL placeholder
    ''' stays the same whichever one the caller uses.
    ''' </summary>
    Friend Shared Function LikeParamfldMSAFatClass(ByVal strfldMSAFatClass As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldMSAFatClass"
        Param.SqlDbType = SqlDbType.VarChar
        Param.Value = "%" & EscapeLikeWildcards(strfldMSAFatClass) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' A free-text note sent as VarChar, so only the non-Unicode code page of the column is kept.
    ''' Nothing gives NULL.
    ''' </summary>
    Friend Shared Function ParamfldKillDamageNote(ByVal strfldKillDamageNote As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillDamageNote"
        Paramfld.SqlDbType = SqlDbType.VarChar
        If strfldKillDamageNote Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldKillDamageNote
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Searches inside the note text. A search for "%" on its own is escaped first, so it matches
    ''' only a literal percent sign and not every row.
    ''' </summary>
    Friend Shared Function LikeParamfldKillDamageNote(ByVal strfldKillDamageNote As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldKillDamageNote"
        Param.SqlDbType = SqlDbType.VarChar
        Param.Value = "%" & EscapeLikeWildcards(strfldKillDamageNote) & "%"
        Return Param
    End Function
	''' <summary>
	''' Int64? maps to BigInt, and the two have the same range. NULL stands for no destination, as
	''' distinct from an ID of 0.
	''' </summary>
	Friend Shared Function ParamfldKillDestinationID(ByVal lngfldKillDestinationID As Int64?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillDestinationID"
        Paramfld.SqlDbType = SqlDbType.BigInt
        If Not lngfldKillDestinationID.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = lngfldKillDestinationID
        End If
        Return Paramfld
    End Function
	
	''' <summary>
	''' Decimal with Precision and Scale left unset, so ADO.NET takes both from the value passed.
	''' 512.5 is sent with one decimal place, for example.
	''' </summary>
	Friend Shared Function ParamfldKillLiveWgt(ByVal decfldKillLiveWgt As Decimal?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillLiveWgt"
        Paramfld.SqlDbType = SqlDbType.Decimal
        If Not decfldKillLiveWgt.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = decfldKillLiveWgt
        End If
        Return Paramfld
    End Function
    Friend Shared Function ParamKillRFIDRight(ByVal strKillRFIDRight As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@KillRFIDRight"
        Paramfld.SqlDbType = SqlDbType.NVarChar
        If strKillRFIDRight Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strKillRFIDRight
        End If
        Return Paramfld
    End Function
    Friend Shared Function LikeParamKillRFIDRight(ByVal strKillRFIDRight As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@KillRFIDRight"
        Param.SqlDbType = SqlDbType.NVarChar
        ' NVarChar keeps the tag text in Unicode. The %, _ and [ escaping and the Nothing rule are
        ' the same as for the VarChar wildcard builders.
        Param.Value = "%" & EscapeLikeWildcards(strKillRFIDRight) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' The NVarChar exact builder for the left tag. It follows the naming without the fld prefix,
    ''' like the right tag.
    ''' </summary>
    Friend Shared Function ParamKillRFIDLeft(ByVal strKillRFIDLeft As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@KillRFIDLeft"
        Paramfld.SqlDbType = SqlDbType.NVarChar
        If strKillRFIDLeft Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strKillRFIDLeft
        End If
        Return Paramfld
    End Function
    Friend Shared Function LikeParamKillRFIDLeft(ByVal strKillRFIDLeft As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@KillRFIDLeft"
        Param.SqlDbType = SqlDbType.NVarChar
        Param.Value = "%" & EscapeLikeWildcards(strKillRFIDLeft) & "%"
        Return Param
    End Function
    ''' <summary>
    ''' Bit gives three states: True is sent as 1, False as 0, and Nothing as NULL. Callers must not
    ''' treat NULL and False as the same value.
    ''' </summary>
    Friend Shared Function ParamfldKillStampHalal(ByVal blnfldKillStampHalal As Boolean?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillStampHalal"
        Paramfld.SqlDbType = SqlDbType.Bit
        If Not blnfldKillStampHalal.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = blnfldKillStampHalal
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' Same three-state Bit mapping as ParamfldKillStampHalal.
    ''' </summary>
    Friend Shared Function ParamfldKillStampAA(ByVal blnfldKillStampAA As Boolean?) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillStampAA"
        Paramfld.SqlDbType = SqlDbType.Bit
        If Not blnfldKillStampAA.HasValue Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = blnfldKillStampAA
        End If
        Return Paramfld
    End Function
    ''' <summary>
    ''' NVarChar, unlike the VarChar text builders above, so group codes keep Unicode characters.
    ''' Nothing gives NULL.
    ''' </summary>
    Friend Shared Function ParamfldKillGroupCode(ByVal strfldKillGroupCode As String) As SqlParameter
        Dim Paramfld As New SqlParameter
        Paramfld.ParameterName = "@fldKillGroupCode"
        Paramfld.SqlDbType = SqlDbType.NVarChar
        If strfldKillGroupCode Is Nothing Then
            Paramfld.Value = System.DBNull.Value
        Else
            Paramfld.Value = strfldKillGroupCode
        End If
        Return Paramfld
    End Function
    Friend Shared Function LikeParamfldKillGroupCode(ByVal strfldKillGroupCode As String) As SqlParameter
        Dim Param As New SqlParameter
        Param.ParameterName = "@fldKillGroupCode"
        Param.SqlDbType = SqlDbType.NVarChar
        ' The escaping is the same as the other wildcard builders: [, % and _ are bracketed, and a
        ' Nothing argument throws.
        Param.Value = "%" & EscapeLikeWildcards(strfldKillGroupCode) & "%"
        Return Param
    End Function

    Partial Friend Class clsDtKill
        Inherits TypedTableBase(Of clsDrKill)

        ''' <summary>
        ''' Each field holds the DataColumn object for one Kill column, so code can reach a column
        ''' through a reference instead of looking it up by name each time.
        ''' </summary>
        Private m_dcfldKillNumber As DataColumn
        Private m_dcfldKillNLISNo As DataColumn
        Private m_dcfldKillDate As DataColumn
        Private m_dcfldKillWeight As DataColumn
        Private m_dcfldKillFatScore As DataColumn
        Private m_dcfldOperatorCode As DataColumn
        Private m_dcfldKillNLISExported As DataColumn
        Private m_dcfldRFID As DataColumn
        Private m_dcfldGradeCode As DataColumn
        Private m_dcfldBruiseRight As DataColumn
        Private m_dcfldBruiseLeft As DataColumn
        Private m_dcfldBodyNo As DataColumn
        Private m_dcfldMSAOSS As DataColumn
        Private m_dcfldMSAFatDist As DataColumn
        Private m_dcfldMSAHumpHeight As DataColumn
        Private m_dcfldMSADNABarcode As DataColumn
        Private m_dcfldMSAMeatColour As DataColumn
        Private m_dcfldMSAPHU As DataColumn
        Private m_dcfldMSAAUSMB As DataColumn
        Private m_dcfldMSAMB As DataColumn
        Private m_dcfldKillTrim As DataColumn
        Private m_dcfldKillDentition As DataColumn
        Private m_dcfldKillNote As DataColumn
        Private m_dcfldPriceAdjust As DataColumn
        Private m_dcfldMuscleScore As DataColumn
        Private m_dcfldLotID As DataColumn
        Private m_dcfldKillRightSideWeight As DataColumn
        Private m_dcfldKillLeftSideWeight As DataColumn
        Private m_dcfldMSABoningGroup As DataColumn
        Private m_dcfldEarTag As DataColumn
        Private m_dcfldKillNLISUploadNo As DataColumn
        Private m_dcfldKillLeftCondemedReason As DataColumn
        Private m_dcfldKillLeftCondemed As DataColumn
        Private m_dcfldKillRightCondemedReason As DataColumn
        Private m_dcfldKillRightCondemed As DataColumn
        Private m_dcfldKillTailtag As DataColumn
        Private m_dcfldKillTareWeight As DataColumn
        Private m_dcfldKillDataModified As DataColumn
        Private m_dcfldMSAGradeCode As DataColumn
        Private m_dcfldMSARib As DataColumn
        Private m_dcfldMSARibFat As DataColumn
        Private m_dcfldMSAEMA As DataColumn
        Private m_dcfldMSAFatColour As DataColumn
        Private m_dcfldMSALoinTemp As DataColumn
        Private m_dcfldMSAGrader As DataColumn
        Private m_dcfldKillSex As DataColumn
        Private m_dcfldMSAChainNo As DataColumn
        Private m_dcfldMSAHidePullerDamage As DataColumn
        Private m_dcfldMSAFailMisc As DataColumn
        Private m_dcfldMSAButtShape As DataColumn
        Private m_dcfldMSAWeightClass As DataColumn
        Private m_dcfldMSAIndex As DataColumn
        Private m_dcfldMSAFatClass As DataColumn
        Private m_dcfldKillDamageNote As DataColumn
        Private m_dcfldKillDestinationID As DataColumn
        Private m_dcfldKillLiveWgt As DataColumn
        Private m_dcKillRFIDRight As DataColumn
        Private m_dcKillRFIDLeft As DataColumn
        Private m_dcfldKillStampHalal As DataColumn
        Private m_dcfldKillStampAA As DataColumn
        Private m_dcfldKillGroupCode As DataColumn

        ''' <summary>
        ''' Builds an empty table named "Kill". Its columns come from InitClass, not from any
        ''' existing table.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "Kill"
            ' InitClass runs between BeginInit and EndInit. DataTable holds back constraint and
            ' expression checks until EndInit, so columns can be added in any order without a
            ' check failing partway.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies only the table-level settings of an existing table, not its columns or rows, and
        ''' it does not assign the column fields. The table must belong to a DataSet, because
        ''' table.DataSet is read here without a check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Each setting is copied only when it differs from the DataSet's value. A table that
            ' matches its set therefore keeps inheriting that value rather than being pinned to
            ' it.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name, so "en-AU" against "en-US" copies the locale,
            ' while two equal names leave it inherited.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied in every case, since neither one is inherited
            ' from the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        ''' <summary>
        ''' Used when the table is deserialized. InitVars is called after the base constructor, so
        ''' the table content restored from info is already in place when it runs.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub


        ''' <summary>
        ''' Each Column property returns the field as it stands, with no lookup. It is usable as
        ''' soon as the field has been set, for example in row(table.fldKillDateColumn).
        ''' </summary>
        Public ReadOnly Property fldKillNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNumber
            End Get
        End Property
        Public ReadOnly Property fldKillNLISNoColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNLISNo
            End Get
        End Property
        Public ReadOnly Property fldKillDateColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDate
            End Get
        End Property
        Public ReadOnly Property fldKillWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldKillWeight
            End Get
        End Property
        Public ReadOnly Property fldKillFatScoreColumn() As DataColumn
            Get
                Return Me.m_dcfldKillFatScore
            End Get
        End Property
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property
        Public ReadOnly Property fldKillNLISExportedColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNLISExported
            End Get
        End Property
        Public ReadOnly Property fldRFIDColumn() As DataColumn
            Get
                Return Me.m_dcfldRFID
            End Get
        End Property
        Public ReadOnly Property fldGradeCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldGradeCode
            End Get
        End Property
        Public ReadOnly Property fldBruiseRightColumn() As DataColumn
            Get
                Return Me.m_dcfldBruiseRight
            End Get
        End Property
        Public ReadOnly Property fldBruiseLeftColumn() As DataColumn
            Get
                Return Me.m_dcfldBruiseLeft
            End Get
        End Property
        Public ReadOnly Property fldBodyNoColumn() As DataColumn
            Get
                Return Me.m_dcfldBodyNo
            End Get
        End Property
        Public ReadOnly Property fldMSAOSSColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAOSS
            End Get
        End Property
        Public ReadOnly Property fldMSAFatDistColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAFatDist
            End Get
        End Property
        Public ReadOnly Property fldMSAHumpHeightColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAHumpHeight
            End Get
        End Property
        Public ReadOnly Property fldMSADNABarcodeColumn() As DataColumn
            Get
                Return Me.m_dcfldMSADNABarcode
            End Get
        End Property
        Public ReadOnly Property fldMSAMeatColourColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMeatColour
            End Get
        End Property
        Public ReadOnly Property fldMSAPHUColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAPHU
            End Get
        End Property
        Public ReadOnly Property fldMSAAUSMBColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAAUSMB
            End Get
        End Property
        Public ReadOnly Property fldMSAMBColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAMB
            End Get
        End Property
        Public ReadOnly Property fldKillTrimColumn() As DataColumn
            Get
                Return Me.m_dcfldKillTrim
            End Get
        End Property
        Public ReadOnly Property fldKillDentitionColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDentition
            End Get
        End Property
        Public ReadOnly Property fldKillNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNote
            End Get
        End Property
        Public ReadOnly Property fldPriceAdjustColumn() As DataColumn
            Get
                Return Me.m_dcfldPriceAdjust
            End Get
        End Property
        Public ReadOnly Property fldMuscleScoreColumn() As DataColumn
            Get
                Return Me.m_dcfldMuscleScore
            End Get
        End Property
        Public ReadOnly Property fldLotIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLotID
            End Get
        End Property
        Public ReadOnly Property fldKillRightSideWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldKillRightSideWeight
            End Get
        End Property
        Public ReadOnly Property fldKillLeftSideWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldKillLeftSideWeight
            End Get
        End Property
        Public ReadOnly Property fldMSABoningGroupColumn() As DataColumn
            Get
                Return Me.m_dcfldMSABoningGroup
            End Get
        End Property
        Public ReadOnly Property fldEarTagColumn() As DataColumn
            Get
                Return Me.m_dcfldEarTag
            End Get
        End Property
        Public ReadOnly Property fldKillNLISUploadNoColumn() As DataColumn
            Get
                Return Me.m_dcfldKillNLISUploadNo
            End Get
        End Property
        Public ReadOnly Property fldKillLeftCondemedReasonColumn() As DataColumn
            Get
                Return Me.m_dcfldKillLeftCondemedReason
            End Get
        End Property
        Public ReadOnly Property fldKillLeftCondemedColumn() As DataColumn
            Get
                Return Me.m_dcfldKillLeftCondemed
            End Get
        End Property
        Public ReadOnly Property fldKillRightCondemedReasonColumn() As DataColumn
            Get
                Return Me.m_dcfldKillRightCondemedReason
            End Get
        End Property
        Public ReadOnly Property fldKillRightCondemedColumn() As DataColumn
            Get
                Return Me.m_dcfldKillRightCondemed
            End Get
        End Property
        Public ReadOnly Property fldKillTailtagColumn() As DataColumn
            Get
                Return Me.m_dcfldKillTailtag
            End Get
        End Property
        Public ReadOnly Property fldKillTareWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldKillTareWeight
            End Get
        End Property
        Public ReadOnly Property fldKillDataModifiedColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDataModified
            End Get
        End Property
        Public ReadOnly Property fldMSAGradeCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGradeCode
            End Get
        End Property
        Public ReadOnly Property fldMSARibColumn() As DataColumn
            Get
                Return Me.m_dcfldMSARib
            End Get
        End Property
        Public ReadOnly Property fldMSARibFatColumn() As DataColumn
            Get
                Return Me.m_dcfldMSARibFat
            End Get
        End Property
        Public ReadOnly Property fldMSAEMAColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAEMA
            End Get
        End Property
        Public ReadOnly Property fldMSAFatColourColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAFatColour
            End Get
        End Property
        Public ReadOnly Property fldMSALoinTempColumn() As DataColumn
            Get
                Return Me.m_dcfldMSALoinTemp
            End Get
        End Property
        Public ReadOnly Property fldMSAGraderColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAGrader
            End Get
        End Property
        Public ReadOnly Property fldKillSexColumn() As DataColumn
            Get
                Return Me.m_dcfldKillSex
            End Get
        End Property
        Public ReadOnly Property fldMSAChainNoColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAChainNo
            End Get
        End Property
        Public ReadOnly Property fldMSAHidePullerDamageColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAHidePullerDamage
            End Get
        End Property
        Public ReadOnly Property fldMSAFailMiscColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAFailMisc
            End Get
        End Property
        Public ReadOnly Property fldMSAButtShapeColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAButtShape
            End Get
        End Property
        Public ReadOnly Property fldMSAWeightClassColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAWeightClass
            End Get
        End Property
        Public ReadOnly Property fldMSAIndexColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAIndex
            End Get
        End Property
        Public ReadOnly Property fldMSAFatClassColumn() As DataColumn
            Get
                Return Me.m_dcfldMSAFatClass
            End Get
        End Property
        Public ReadOnly Property fldKillDamageNoteColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDamageNote
            End Get
        End Property
        Public ReadOnly Property fldKillDestinationIDColumn() As DataColumn
            Get
                Return Me.m_dcfldKillDestinationID
            End Get
        End Property

        ''' <summary>
        ''' Property names follow their field names exactly, so any column renamed in the fields
        ''' must be renamed here too.
        ''' </summary>
        Public ReadOnly Property fldKillLiveWgtColumn() As DataColumn
            Get
                Return Me.m_dcfldKillLiveWgt
            End Get
        End Property
        Public ReadOnly Property KillRFIDRightColumn() As DataColumn
            Get
                Return Me.m_dcKillRFIDRight
            End Get
        End Property
        ''' <summary>
        ''' The left-tag counterpart, also without the fld prefix.
        ''' </summary>
        Public ReadOnly Property KillRFIDLeftColumn() As DataColumn
            Get
                Return Me.m_dcKillRFIDLeft
            End Get
        End Property
        Public ReadOnly Property fldKillStampHalalColumn() As DataColumn
            Get
                Return Me.m_dcfldKillStampHalal
            End Get
        End Property
        Public ReadOnly Property fldKillStampAAColumn() As DataColumn
            Get
                Return Me.m_dcfldKillStampAA
            End Get
        End Property
        Public ReadOnly Property fldKillGroupCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldKillGroupCode
            End Get
        End Property
        ''' <summary>
        ''' Reads Rows.Count each time, so it counts every row in the collection, including rows
        ''' marked deleted that are not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        ''' <summary>
        ''' Cast from Rows(index). An index outside 0 to Count-1 throws from the Rows collection
        ''' before the cast happens.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrKill
            Get
                Return CType(Me.Rows(index), clsDrKill)
            End Get
        End Property

        ''' <summary>
        ''' Both events use KillRowChangeEventHandler, so one handler method can subscribe to both
        ''' the changing and the changed notification.
        ''' </summary>
        Public Event KillRowChanging As KillRowChangeEventHandler
        Public Event KillRowChanged As KillRowChangeEventHandler

    End Class
End Class
