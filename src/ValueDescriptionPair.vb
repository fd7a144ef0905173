''' <summary>
''' Pairs any value with a description; both are set once in the constructor and can only be read
''' afterwards.
''' </summary>
Public Class ValueDescriptionPair
    Private m_Value As Object
    Private m_Description As String
    ReadOnly Property Value As Object
        Get
            Return m_Value
        End Get
    End Property
    ReadOnly Property Description As String
        Get
            Return m_Description
        End Get
    End Property

    Public Sub New(NewValue As Object, NewDescription As String)
        m_Value = NewValue
        m_Description = NewDescription
    End Sub

    Public Overrides Function ToString() As String
        ' Showing the pair as text gives only the description; the value is never part of it.
        Return m_Description
    End Function
End Class
