''' <summary>
''' A college or a country, with the field names and types of College20_Input: CountryList and
''' CollegeList both hold these, keyed by name.
''' </summary>
Public Class clsCollege
    Private CollegeLogo As String
    Public Region As Short

    Public Function GetCollegeLogo() As String
        Return CollegeLogo
    End Function
End Class
