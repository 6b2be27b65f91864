Public Module modFormatters
	'''<summary>
	'''Escape strings for inclusion in JavaScript functions
	'''</summary>
	Public Function EscapeJsParam(ByVal strValue As String) As String
		' Backslashes are escaped first; otherwise the backslashes added for quotes and control
		' characters would be doubled. Only single quotes are escaped, so the result belongs
		' inside a single-quoted JavaScript literal.
		Return strValue.Replace("\", "\\").Replace("'", "\'").Replace(vbNullChar, "\0").Replace(vbCr, "\r").Replace(vbLf, "\n")
	End Function

	''' <summary>
	''' TimeSpan formatting
	''' </summary>
	Public Function FuzzyTimeSpan(ByVal tsTimeSpan As TimeSpan) As String
		' Under a whole second there would be no parts, and Substring(2) below would fail on the
		' empty string.
		If Int(tsTimeSpan.TotalSeconds) = 0 Then Return "0 seconds"

		Dim strFuzzy = "", intUnits As Integer

		' Days come from the total, so spans longer than a month stay in days. For example, 90061
		' seconds gives "1 day, 1 hour, 1 minute, 1 second".
		If Int(tsTimeSpan.TotalDays) <> 0 Then
			intUnits = Int(tsTimeSpan.TotalDays)

			strFuzzy &= ", " & intUnits & " day"
			If intUnits <> 1 Then strFuzzy &= "s"
		End If

		If tsTimeSpan.Hours <> 0 Then
			strFuzzy &= ", " & tsTimeSpan.Hours & " hour"
			If tsTimeSpan.Hours <> 1 Then strFuzzy &= "s"
		End If

		If tsTimeSpan.Minutes <> 0 Then
			strFuzzy &= ", " & tsTimeSpan.Minutes & " minute"
			If tsTimeSpan.Minutes <> 1 Then strFuzzy &= "s"
		End If

		If tsTimeSpan.Seconds <> 0 Then
			strFuzzy &= ", " & tsTimeSpan.Seconds & " second"
			If tsTimeSpan.Seconds <> 1 Then strFuzzy &= "s"
		End If

		' Each part starts with ", ", so the first separator is dropped here.
		Return strFuzzy.Substring(2)
	End Function

	''' <summary>
	''' Provides a pretty display of a DateTime and its timezone offset.
	''' </summary>
	''' <param name="dtDateTime">The DateTime object to display. It is assumed to be UTC.</param>
	''' <remarks>Intended to be used on times that exist in the database as UTC, with timezone settings stored
	''' as timezone offsets.</remarks>
	Public Function FormatTime(ByVal dtDateTime As Date, ByVal tziUserTimeZone As TimeZoneInfo) As String
		' The "hh\:mm" format carries no sign, so the sign is taken from the offset's hour part.
		Return dtDateTime.ToString("yyyy/MM/dd HH:mm:ss") & " UTC" & CStr(IIf(tziUserTimeZone.BaseUtcOffset.Hours < 0, "-", "+")) & tziUserTimeZone.BaseUtcOffset.ToString("hh\:mm")
	End Function
End Module
