''' <summary>
''' Models a JSON document holding a leagues list and a nullable version. League.ToString gives text
''' such as "[12] Name (type)", leaving out the type part when it is empty.
''' </summary>
Public Class clsLeagues_HockeyShift
    Public Class Root
        Public Property leagues As List(Of League)
        Public Property version As Integer?
    End Class

    Public Class League
        Public Property id As Long
        Public Property name As String
        Public Property sport As String
        Public Property type As String
        Public Property time_zone As String

        Public Overrides Function ToString() As String
            Dim sText As String = "[" & id.ToString() & "] " & name
            If Not String.IsNullOrEmpty(type) Then
                sText &= " (" & type & ")"
            End If
            Return sText
        End Function
    End Class
End Class
