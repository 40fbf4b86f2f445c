''' <summary>
''' Shapes for the divisions JSON of a season. Property names follow the JSON keys.
''' </summary>
Public Class clsDivisions_HockeyShift
    Public Class Root
        Public Property divisions As List(Of Division)
    End Class

    Public Class Division
        Public Property id As Long
        Public Property name As String

        ''' <summary>
        ''' Example: id 31, name "U15 AA" gives "[31] U15 AA".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "[" & id.ToString() & "] " & name
        End Function
    End Class
End Class
