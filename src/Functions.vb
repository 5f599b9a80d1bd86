''' <summary>
''' Converts a DateTime to a yyyyMMdd digit string, optionally followed by a space and HH:mm:ss, and
''' parses that same layout back into a DateTime.
''' </summary>
Module Functions

    Public Function DataToString(ByVal dta As DateTime, Optional ByVal ConOra As Boolean = False) As String
        If ConOra Then
            ' Year*10000 + month*100 + day keeps month and day at two digits each, so a four-digit
            ' year always gives eight digits before the space.
            Return ((dta.Year * 100.0 + dta.Month) * 100.0 + dta.Day) & " " & dta.Hour.ToString.PadLeft(2, "0") & ":" & dta.Minute.ToString.PadLeft(2, "0") & ":" & dta.Second.ToString.PadLeft(2, "0")
        Else
            Return ((dta.Year * 100.0 + dta.Month) * 100.0 + dta.Day)
        End If
    End Function

    Public Function StringToData(ByVal str As String, Optional ByVal blnUsaFormatoDataOra As Boolean = True) As DateTime
        If blnUsaFormatoDataOra And str.Length > 8 Then
            Return New DateTime(CInt(str.Substring(0, 4)), CInt(str.Substring(4, 2)), CInt(str.Substring(6, 2)), CInt(str.Substring(9, 2)), CInt(str.Substring(12, 2)), CInt(str.Substring(15, 2)))
        ElseIf str.Length Then
            Return New DateTime(CInt(str.Substring(0, 4)), CInt(str.Substring(4, 2)), CInt(str.Substring(6, 2)))
        Else
            ' An empty string yields the default DateTime value.
            Return Nothing
        End If
    End Function

End Module
