''' <summary>
''' A coach or general manager, with the field names and types of NonPlayer20_Input.
''' </summary>
Public Class clsNonPlayer
    Public NonPlayerID As Short
    Public TeamID As Short
    Private FirstName As String
    Private LastName As String
    Private NonPlayerPhoto As String
    Public CoachStyle As Short
    Public IsHuman As Boolean
    Private EvalOff(2) As Short
    Private EvalDef(2) As Short
    Private EvalPot(2) As Short
    ''' <summary>
    ''' 0 for a man, any other value for a woman, as the user menu picks the default photo.
    ''' </summary>
    Public Gender As Short

    Public Function GetFirstName() As String
        Return FirstName
    End Function

    Public Function GetLastName() As String
        Return LastName
    End Function

    Public Function GetNonPlayerPhoto() As String
        Return NonPlayerPhoto
    End Function

    Public Function GetEvalOff(i As Integer) As Short
        Return EvalOff(i)
    End Function

    Public Function GetEvalDef(i As Integer) As Short
        Return EvalDef(i)
    End Function

    Public Function GetEvalPot(i As Integer) As Short
        Return EvalPot(i)
    End Function
End Class
