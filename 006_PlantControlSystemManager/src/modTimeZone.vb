''' <summary>
''' Converts between UTC and a given zone, resetting each input's Kind first so the conversion
''' ignores whatever Kind the caller's DateTime carried.
''' </summary>
Module modTimeZone
	Public Function ConvertZoneTimeToUtc(ByVal dtDateTime As DateTime, ByVal tziUserTimeZone As TimeZoneInfo) As DateTime
		Return TimeZoneInfo.ConvertTimeToUtc(DateTime.SpecifyKind(dtDateTime, DateTimeKind.Unspecified), tziUserTimeZone)
	End Function

	Public Function ConvertUtcTimeToZone(ByVal dtDateTime As DateTime, ByVal tziUserTimeZone As TimeZoneInfo) As DateTime
		Return TimeZoneInfo.ConvertTimeFromUtc(DateTime.SpecifyKind(dtDateTime, DateTimeKind.Utc), tziUserTimeZone)
	End Function
End Module
