' Maps a date to a half-year cut-off on 1 March or 1 September. It finds the latest cut-off on or
' before the date and returns the one before it, so the result is from six months to just under a
' year earlier.
Option Strict Off
Option Explicit On

Imports System.Globalization

Module modLetzterStichtag


    '------------------------------------------------------------------------
    '  Function: GetLetzterStichtag()
    '  Zweck: letzten Stichtag ermitteln
    '------------------------------------------------------------------------
    '
    'Parameter: datStichtag:Date    ->        
    'Returns:   Date                                                           
    '                                                                     
    '------------------------------------------------------------------------
    Public Function GetLetzterStichtag(ByVal datStichtag As Date) As Date

        Dim strWert As String
        Dim aktDatum As Date
        Dim esDatum0301 As Date
        Dim esDatum0901 As Date

        ' A new DateTimeFormatInfo is culture-independent, so the year text and both parses do not
        ' depend on the user's locale.
        strWert = datStichtag.ToString("yyyy", New System.Globalization.DateTimeFormatInfo)
        esDatum0301 = DateTime.ParseExact(strWert & "0301", "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)
        esDatum0901 = DateTime.ParseExact(strWert & "0901", "yyyyMMdd", New System.Globalization.DateTimeFormatInfo)
        ' Examples: 15 Jan 2020 gives 1 Mar 2019, 10 May 2020 gives 1 Sep 2019, and 20 Oct 2020
        ' gives 1 Mar 2020. Any time of day on 1 March already counts as on or after it.
        If DateTime.Compare(datStichtag, esDatum0301) < 0 Then
            aktDatum = DateAdd(DateInterval.Year, -1, esDatum0301)
            GetLetzterStichtag = aktDatum
        ElseIf DateTime.Compare(datStichtag, esDatum0901) < 0 Then
            aktDatum = DateAdd(DateInterval.Year, -1, esDatum0901)
            GetLetzterStichtag = aktDatum
        Else
            GetLetzterStichtag = esDatum0301
        End If
    End Function
End Module
