' Marks this page as the active form when loading starts, then fills the window header with the
' loaded league's name, preceded by its logo when the logo file exists, and today's value on the
' right.
Imports ElectricUI

Public Class dates
    Inherits BasePageHandler
    Implements ICustomPageBackground

    Public Overrides Sub OnLoadStart(ByVal webui As ElectricUI.WebUI, ByVal queryStringParams As System.Collections.Specialized.NameValueCollection)
        sActiveForm = "KeyDates"
    End Sub

    Public Overrides Sub JavaScriptContextCreated(ByVal webui As ElectricUI.WebUI)

    End Sub

    Public Overrides Sub OnLoadEnd(ByVal webui As ElectricUI.WebUI, ByVal queryStringParams As System.Collections.Specialized.NameValueCollection)
        Dim leaguename As String

        leaguename = League.GetLeagueName(League.LeagueLoaded)

        If fileExists(League.GetLogoPath + League.GetLeagueLogoPath(League.LeagueLoaded)) Then
            ' Height 27 with middle alignment keeps the logo level with the name text after the
            ' space.
            webui.setCenterWindowRegion("<img style=vertical-align:middle height=27 src=disk://graphics/logos/" + League.GetLeagueLogoPath(League.LeagueLoaded) + "> " + leaguename)
        Else
            webui.setCenterWindowRegion(leaguename)
        End If

        webui.setRightWindowRegion(GetToday())
    End Sub

    Public Overrides Sub CloseDown(ByVal webui As ElectricUI.WebUI)
    End Sub

    Public Overrides Sub QueryUnload(ByVal webui As ElectricUI.WebUI, ByRef cancel As Boolean)
    End Sub

    Public Overrides Function GetBackgroundURL() As String Implements ICustomPageBackground.GetBackgroundURL
        ' Every league gets the same fixed background image.
        Return "app://backgrounds/bg.png"
    End Function

End Class
