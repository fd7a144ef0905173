''' <summary>
''' An injury, with the field names and types of Injury20_Input.
''' </summary>
Public Class clsInjury
    Private InjuryName As String
    Public InjuryCode As Short

    Public Function GetInjuryName() As String
        Return InjuryName
    End Function
End Class
