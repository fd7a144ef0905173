''' <summary>
''' Checks that a ValueDescriptionPair's text is its description, not its value.
''' </summary>
Public Class ValueDescriptionPairTests
    <Fact>
    Sub AListItemShowsItsDescription()
        Dim item As New ValueDescriptionPair(7, "Point Guard")

        Assert.Equal("Point Guard", item.ToString())
    End Sub
End Class
