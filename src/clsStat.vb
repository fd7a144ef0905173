''' <summary>
''' A player's season averages, with the field names and types of Stat20_Input.
''' </summary>
Public Class clsStat
    Public PPG As Object
    Public APG As Object
    Public RPG As Object
    Public SPG As Object
    Public BPG As Object
End Class
