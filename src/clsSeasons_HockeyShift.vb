' Holds season records whose property names match lowercase snake_case JSON keys, and lets callers
' test whether a date lies within a season or format a season as display text.
Imports Newtonsoft.Json
Imports System.Globalization


Public Class clsSeasons_HockeyShift
    'https://www.hockeyshift.com/api/v1/seasons.json





    Public Class Root
        Public Property seasons As List(Of Season)
        Public Property version As Int32?

    End Class
    Public Class Season
        Public Property id As Int64
        Public Property league_id As Int64?
        Public Property name As String
        Public Property type As String
        Public Property active As Boolean?
        Public Property start_date As String
        Public Property end_date As String

        ''' <summary>
        ''' Both dates are parsed on every call; a null or unparseable date returns False. The range
        ''' includes both ends and ignores time of day, so 2024-04-30 18:00 lies in 2023-09-01 to
        ''' 2024-04-30.
        ''' </summary>
        Public Function ContainsDate(dDate As DateTime) As Boolean
            Dim dStartDate As DateTime
            Dim dEndDate As DateTime

            If DateTime.TryParseExact(start_date, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dStartDate) = False Then Return False
            If DateTime.TryParseExact(end_date, "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, dEndDate) = False Then Return False

            Return (dDate.Date >= dStartDate AndAlso dDate.Date <= dEndDate)

        End Function


        Public Overrides Function ToString() As String
            Dim sRet As String = "[" & id.ToString & "] " & name

            ' Either date alone is enough to print the range, so a missing end gives "(2023-09-01
            ' to )".
            If Not String.IsNullOrEmpty(start_date) OrElse Not String.IsNullOrEmpty(end_date) Then
                sRet &= "  (" & start_date & " to " & end_date & ")"

            End If


            ' A null or False active adds nothing.
            If active.HasValue Then
                If active.Value Then sRet &= "  [active]"

            End If

            Return sRet

        End Function

    End Class

End Class
