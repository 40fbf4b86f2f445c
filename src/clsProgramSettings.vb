''' <summary>
''' Holds the program's settings as mutable properties; every string starts empty and the poll
''' interval starts at 5, and Serializable lets serializers that honor the attribute persist an
''' instance.
''' </summary>
<Serializable>
Public Class clsProgramSettings
    Public Property ApiKey As String = ""
    Public Property Ticket As String = ""
    ''' <summary>
    ''' Each Id property has a matching Name or Description property, and nothing in this class
    ''' keeps a pair consistent.
    ''' </summary>
    Public Property LeagueId As String = ""
    Public Property LeagueName As String = ""
    Public Property SeasonId As String = ""
    Public Property SeasonName As String = ""
    Public Property DivisionId As String = ""
    Public Property DivisionName As String = ""
    Public Property GameId As String = ""
    Public Property GameDescription As String = ""
    ''' <summary>
    ''' A new instance polls every 5 seconds.
    ''' </summary>
    Public Property PollIntervalSeconds As Integer = 5
    Public Property ExportFolder As String = ""
End Class
