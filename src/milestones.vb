' Builds the Milestones page, which lists players whose career totals sit just below round-number
' milestones for points, assists, rebounds, steals and blocks. The page-lifecycle overrides mark
' the page active and fill the window title regions with the league name, logo and date. Each of
' the five loadShow functions returns an HTML string holding a table head and body. Each of them
' reuses the shared arrays lStatTotal and iPID: it clears them, copies one career stat and player
' ID per player from PlayerList, and sorts both arrays together in descending stat order. It then
' walks the milestones from highest to lowest, emitting a header row and one row per player in
' that milestone's band.
Imports ElectricUI
Imports System.Collections.Specialized
Imports System.Text

Public Class milestones
    Inherits BasePageHandler
    Implements ICustomPageBackground
    ''' <summary>
    ''' Career totals for the stat currently being ranked, filled from index 1 to
    ''' PlayerList.Count(); index 0 is never used, and PlayerList.Count() must not exceed 2000
    ''' because the fill loops index up to it.
    ''' </summary>
    Private lStatTotal(2000) As Long
    ''' <summary>
    ''' Player IDs kept parallel to lStatTotal: every swap in the sort moves both arrays at the same
    ''' index, so each total stays paired with its player.
    ''' </summary>
    Private iPID(2000) As Integer
    ''' <summary>
    ''' Swap temporaries for the bubble sorts; each is written before it is read, so no state
    ''' carries between swaps or calls.
    ''' </summary>
    Private lSorted As Long
    Private iSorted As Integer
    Public Overrides Sub OnLoadStart(ByVal webui As ElectricUI.WebUI, ByVal queryStringParams As System.Collections.Specialized.NameValueCollection)


        ' Records this page as the active form and turns UseCardOrder off as soon as loading
        ' begins, before OnLoadEnd fills in the headings.
        sActiveForm = "Milestones"
        UseCardOrder = False


    End Sub
    Public Overrides Sub JavaScriptContextCreated(ByVal webui As ElectricUI.WebUI)

    End Sub

    Public Overrides Sub OnLoadEnd(ByVal webui As ElectricUI.WebUI, ByVal queryStringParams As System.Collections.Specialized.NameValueCollection)
        Dim sLogoPath As String
        Dim sLeagueHeading As String
        Dim sLeagueName As String


        sLeagueName = League.GetLeagueName(League.LeagueLoaded)
        sLogoPath = League.GetLogoPath() & League.GetLeagueLogoPath(League.LeagueLoaded)
        ' The centre region shows the league logo inline at 27px height followed by the name when
        ' the logo file exists on disk, otherwise just the name.
        If fileExists(sLogoPath) Then
            webui.setCenterWindowRegion("<img style=vertical-align:middle height=27 src=disk://graphics/logos/" & League.GetLeagueLogoPath(League.LeagueLoaded) & ">" & " " & sLeagueName)

        Else
            webui.setCenterWindowRegion(sLeagueName)

        End If

        webui.setRightWindowRegion(GetToday())

        ' The in-page heading is built from league 1's logo and name, not League.LeagueLoaded,
        ' with the logo drawn 40px square and the name in the Oswald font; it is written into the
        ' #leagueheading element.
        sLeagueHeading = "<image src='" & "disk://graphics/logos/" & League.GetLeagueLogoPath(1) & "' height='40px' width='40px'>" & "<font style='font-family: Oswald; font-size: 26pt'>" & League.GetLeagueName(1) & "</font>"

        g_webUI.html("#leagueheading", sLeagueHeading & "", False)

    End Sub


    Public Overrides Sub CloseDown(ByVal webui As ElectricUI.WebUI)


    End Sub

    Public Overrides Sub QueryUnload(ByVal webui As ElectricUI.WebUI, ByRef cancel As Boolean)


    End Sub


    ''' <summary>
    ''' Returns the same fixed background image on every load of this page.
    ''' </summary>
    Public Function GetBackgroundURL() As String Implements ICustomPageBackground.GetBackgroundURL
        Return "app://backgrounds/bg.png"
    End Function

    ''' <summary>
    ''' Returns the points milestone table as an HTML fragment with thead and tbody, covering
    ''' milestones from 10,000 through 40,000 points in steps of 1,000.
    ''' </summary>
    Public Function loadShowPoints(ByVal webui As ElectricUI.WebUI, ByVal jsonObj As Object)
        Dim sTableData As New Text.StringBuilder()


        Dim k As Integer
        Dim i As Integer
        Dim iRun As Integer
        Dim bHeader As Boolean

        sTableData.Append("<thead><tr><th style='width:40%'><b>POINTS</b></th><th style='width:35%'></th><th style='width:25%'></th></tr></thead>")
        sTableData.Append("<tbody>")


        ' Zeroing all 2000 slots stops totals or IDs left by the previous stat table from
        ' lingering past the current count; with an empty PlayerList, lStatTotal(1) stays 0, so
        ' the NONE IN RANGE row is produced.
        For k = 1 To 2000
            lStatTotal(k) = 0
            iPID(k) = 0
        Next

        For k = 1 To PlayerList.Count()
            iPID(k) = PlayerList.Item(k).PlayerID
            lStatTotal(k) = PlayerList.Item(k).CareerPoints
        Next


        ' Bubble sort into descending order: Count passes of adjacent comparisons are enough for
        ' full ordering. Ties are never swapped, so players with equal totals keep their
        ' PlayerList order. The cost grows with the square of the player count.
        For k = 1 To PlayerList.Count()
            For iRun = 1 To PlayerList.Count() - 1
                If lStatTotal(iRun) < lStatTotal(iRun + 1) Then
                    lSorted = lStatTotal(iRun)
                    lStatTotal(iRun) = lStatTotal(iRun + 1)
                    lStatTotal(iRun + 1) = lSorted

                    iSorted = iPID(iRun)
                    iPID(iRun) = iPID(iRun + 1)
                    iPID(iRun + 1) = iSorted
                End If
            Next
        Next

        ' 9,500 is the lowest milestone, 10,000, minus the 500 band width; if even the top total
        ' is below it, no player can fall in any band, so a single NONE IN RANGE row is emitted
        ' instead.
        If lStatTotal(1) < 9500 Then
            sTableData.Append("<tr style='background-color:#cccccc;'>" & "<td style='font-size:12px'>" & "<i>NONE IN RANGE</i>" & "</td>" & "<td></td>" & "<td></td></tr>")
        Else
            ' Milestones run from highest to lowest, so the largest appear first. A player is
            ' listed under milestone k when k-500 < total < k, both strict. For example, 9,700
            ' points lands under 10,000 with 300 to go, while exactly 10,000 or exactly 9,500
            ' lands under neither.
            For k = 40000 To 10000 Step -1000
                ' bHeader resets for each milestone, so its grey header row is written once, and
                ' only when at least one player falls in the band.
                bHeader = False
                For i = 1 To PlayerList.Count()
                    If lStatTotal(i) < k And lStatTotal(i) > k - 500 Then
                        If bHeader = False Then
                            sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & Format(k, "0,000") & " Points" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                        End If
                        bHeader = True

                        ' Looks the player up by the ID held in iPID. The row carries a playerID
                        ' attribute with class player-link, and the distance is recomputed as k
                        ' minus the player's CareerPoints.
                        With PlayerList.Item(iPID(i))
                            sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & Format(.CareerPoints, "0,000") & " points" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerPoints) & " to go" & "</td></tr>")
                        End With
                    End If
                Next
            Next
        End If

        ' The closing tbody is appended on every path, including the NONE IN RANGE case, so the
        ' fragment matches its opening tag.
        sTableData.Append("</tbody>")
        Return sTableData.ToString()
    End Function
    ''' <summary>
    ''' Same procedure as loadShowPoints applied to CareerAssists, with milestones from 2,000
    ''' through 16,000 in steps of 1,000.
    ''' </summary>
    Public Function loadShowAssists(ByVal webui As ElectricUI.WebUI, ByVal jsonObj As Object)
        Dim sTableData As New Text.StringBuilder()


        Dim k As Integer
        Dim i As Integer
        Dim iRun As Integer
        Dim bHeader As Boolean

        sTableData.Append("<thead><tr><th style='width:40%'><b>ASSISTS</b></th><th style='width:35%'></th><th style='width:25%'></th></tr></thead>")
        sTableData.Append("<tbody>")


        For k = 1 To 2000
            lStatTotal(k) = 0
            iPID(k) = 0
        Next

        For k = 1 To PlayerList.Count()
            iPID(k) = PlayerList.Item(k).PlayerID
            lStatTotal(k) = PlayerList.Item(k).CareerAssists
        Next


        For k = 1 To PlayerList.Count()
            For iRun = 1 To PlayerList.Count() - 1
                If lStatTotal(iRun) < lStatTotal(iRun + 1) Then
                    lSorted = lStatTotal(iRun)
                    lStatTotal(iRun) = lStatTotal(iRun + 1)
                    lStatTotal(iRun + 1) = lSorted

                    iSorted = iPID(iRun)
                    iPID(iRun) = iPID(iRun + 1)
                    iPID(iRun + 1) = iSorted
                End If
            Next
        Next

        ' 1,500 is the lowest milestone, 2,000, less the 500 band, so below it no band can match.
        If lStatTotal(1) < 1500 Then
            sTableData.Append("<tr style='background-color:#cccccc;'>" & "<td style='font-size:12px'>" & "<i>NONE IN RANGE</i>" & "</td>" & "<td></td>" & "<td></td></tr>")
        Else


            For k = 16000 To 2000 Step -1000
                bHeader = False
                For i = 1 To PlayerList.Count()
                    ' Same strict 500-wide band; for example, 15,800 assists falls under 16,000
                    ' with 200 to go.
                    If lStatTotal(i) < k And lStatTotal(i) > k - 500 Then
                        If bHeader = False Then
                            sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & Format(k, "0,000") & " Assists" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                        End If
                        bHeader = True

                        With PlayerList.Item(iPID(i))
                            sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & Format(.CareerAssists, "0,000") & " assists" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerAssists) & " to go" & "</td></tr>")
                        End With
                    End If
                Next
            Next
        End If
        sTableData.Append("</tbody>")
        Return sTableData.ToString()
    End Function
    ''' <summary>
    ''' Same procedure applied to CareerRebounds, with milestones from 3,000 through 24,000 in steps
    ''' of 1,000.
    ''' </summary>
    Public Function loadShowRebounds(ByVal webui As ElectricUI.WebUI, ByVal jsonObj As Object)
        Dim sTableData As New Text.StringBuilder()


        Dim k As Integer
        Dim i As Integer
        Dim iRun As Integer
        Dim bHeader As Boolean

        sTableData.Append("<thead><tr><th style='width:40%'><b>REBOUNDS</b></th><th style='width:35%'></th><th style='width:25%'></th></tr></thead>")
        sTableData.Append("<tbody>")


        For k = 1 To 2000
            lStatTotal(k) = 0
            iPID(k) = 0
        Next

        For k = 1 To PlayerList.Count()
            iPID(k) = PlayerList.Item(k).PlayerID
            lStatTotal(k) = PlayerList.Item(k).CareerRebounds
        Next


        For k = 1 To PlayerList.Count()
            For iRun = 1 To PlayerList.Count() - 1
                If lStatTotal(iRun) < lStatTotal(iRun + 1) Then
                    lSorted = lStatTotal(iRun)
                    lStatTotal(iRun) = lStatTotal(iRun + 1)
                    lStatTotal(iRun + 1) = lSorted

                    iSorted = iPID(iRun)
                    iPID(iRun) = iPID(iRun + 1)
                    iPID(iRun + 1) = iSorted
                End If
            Next
        Next

        ' 2,500 is the lowest milestone, 3,000, less the 500 band.
        If lStatTotal(1) < 2500 Then
            sTableData.Append("<tr style='background-color:#cccccc;'>" & "<td style='font-size:12px'>" & "<i>NONE IN RANGE</i>" & "</td>" & "<td></td>" & "<td></td></tr>")
        Else


            For k = 24000 To 3000 Step -1000
                bHeader = False
                For i = 1 To PlayerList.Count()
                    ' For example, 23,650 rebounds falls under 24,000 with 350 to go, while 23,400
                    ' falls under no milestone because it is not above 23,500.
                    If lStatTotal(i) < k And lStatTotal(i) > k - 500 Then
                        If bHeader = False Then
                            sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & Format(k, "0,000") & " Rebounds" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                        End If
                        bHeader = True

                        With PlayerList.Item(iPID(i))
                            sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & Format(.CareerRebounds, "0,000") & " rebounds" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerRebounds) & " to go" & "</td></tr>")
                        End With
                    End If
                Next
            Next
        End If
        sTableData.Append("</tbody>")
        Return sTableData.ToString()
    End Function
    ''' <summary>
    ''' Steals use finer milestones, every 100 from 500 to 3,300, with a band 50 wide, plus a
    ''' separate formatting path for values under 1,000.
    ''' </summary>
    Public Function loadShowSteals(ByVal webui As ElectricUI.WebUI, ByVal jsonObj As Object)
        Dim sTableData As New Text.StringBuilder()


        Dim k As Integer
        Dim i As Integer
        Dim iRun As Integer
        Dim bHeader As Boolean

        sTableData.Append("<thead><tr><th style='width:40%'><b>STEALS</b></th><th style='width:35%'></th><th style='width:25%'></th></tr></thead>")
        sTableData.Append("<tbody>")


        For k = 1 To 2000
            lStatTotal(k) = 0
            iPID(k) = 0
        Next

        For k = 1 To PlayerList.Count()
            iPID(k) = PlayerList.Item(k).PlayerID
            lStatTotal(k) = PlayerList.Item(k).CareerSteals
        Next


        For k = 1 To PlayerList.Count()
            For iRun = 1 To PlayerList.Count() - 1
                If lStatTotal(iRun) < lStatTotal(iRun + 1) Then
                    lSorted = lStatTotal(iRun)
                    lStatTotal(iRun) = lStatTotal(iRun + 1)
                    lStatTotal(iRun + 1) = lSorted

                    iSorted = iPID(iRun)
                    iPID(iRun) = iPID(iRun + 1)
                    iPID(iRun + 1) = iSorted
                End If
            Next
        Next

        ' 450 is the lowest milestone, 500, minus the 50 band.
        If lStatTotal(1) < 450 Then
            sTableData.Append("<tr style='background-color:#cccccc;'>" & "<td style='font-size:12px'>" & "<i>NONE IN RANGE</i>" & "</td>" & "<td></td>" & "<td></td></tr>")
        Else


            For k = 3300 To 500 Step -100
                bHeader = False
                For i = 1 To PlayerList.Count()
                    ' Listed when k-50 < total < k; for example, 980 steals falls under 1,000 with
                    ' 20 to go, while 940 falls in no band because it is not above 950.
                    If lStatTotal(i) < k And lStatTotal(i) > k - 50 Then
                        ' The "0,000" format pads to at least four digits, so 500 would show as
                        ' 0,500; milestones below 1,000 are therefore printed as plain numbers.
                        If k >= 1000 Then
                            If bHeader = False Then
                                sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & Format(k, "0,000") & " Steals" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                            End If
                        Else
                            If bHeader = False Then
                                sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & k & " Steals" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                            End If
                        End If

                        bHeader = True

                        With PlayerList.Item(iPID(i))
                            ' The player's own total gets the same split: grouped formatting from
                            ' 1,000 upward, plain CStr below, so 980 prints as 980 rather than
                            ' 0,980.
                            If .CareerSteals >= 1000 Then
                                sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & Format(.CareerSteals, "0,000") & " steals" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerSteals) & " to go" & "</td></tr>")
                            Else
                                sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & CStr(.CareerSteals) & " steals" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerSteals) & " to go" & "</td></tr>")
                            End If
                        End With
                    End If
                Next
            Next
        End If
        sTableData.Append("</tbody>")
        Return sTableData.ToString()
    End Function
    ''' <summary>
    ''' Same procedure as loadShowSteals applied to CareerBlocks, with milestones every 100 from 500
    ''' to 4,000 and a band 50 wide.
    ''' </summary>
    Public Function loadShowBlocks(ByVal webui As ElectricUI.WebUI, ByVal jsonObj As Object)
        Dim sTableData As New Text.StringBuilder()

        Dim k As Integer
        Dim i As Integer
        Dim iRun As Integer
        Dim bHeader As Boolean

        sTableData.Append("<thead><tr><th style='width:40%'><b>BLOCKS</b></th><th style='width:35%'></th><th style='width:25%'></th></tr></thead>")
        sTableData.Append("<tbody>")


        For k = 1 To 2000
            lStatTotal(k) = 0
            iPID(k) = 0
        Next

        For k = 1 To PlayerList.Count()
            iPID(k) = PlayerList.Item(k).PlayerID
            lStatTotal(k) = PlayerList.Item(k).CareerBlocks
        Next


        For k = 1 To PlayerList.Count()
            For iRun = 1 To PlayerList.Count() - 1
                If lStatTotal(iRun) < lStatTotal(iRun + 1) Then
                    lSorted = lStatTotal(iRun)
                    lStatTotal(iRun) = lStatTotal(iRun + 1)
                    lStatTotal(iRun + 1) = lSorted

                    iSorted = iPID(iRun)
                    iPID(iRun) = iPID(iRun + 1)
                    iPID(iRun + 1) = iSorted
                End If
            Next
        Next

        ' 450 is the lowest milestone, 500, minus the 50 band.
        If lStatTotal(1) < 450 Then
            sTableData.Append("<tr style='background-color:#cccccc;'>" & "<td style='font-size:12px'>" & "<i>NONE IN RANGE</i>" & "</td>" & "<td></td>" & "<td></td></tr>")
        Else


            For k = 4000 To 500 Step -100
                bHeader = False
                For i = 1 To PlayerList.Count()
                    ' For example, 3,960 blocks falls under 4,000 with 40 to go; 480 falls under
                    ' 500 and is shown with its milestone unpadded.
                    If lStatTotal(i) < k And lStatTotal(i) > k - 50 Then
                        If k >= 1000 Then
                            If bHeader = False Then
                                sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & Format(k, "0,000") & " Blocks" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                            End If
                        Else
                            If bHeader = False Then
                                sTableData.Append("<tr style='background-color:#cccccc;'><td style='font-size:12px'>" & "<b>" & k & " Blocks" & "</b></td>" & "<td></td>" & "<td></td></tr>")
                            End If
                        End If

                        bHeader = True

                        With PlayerList.Item(iPID(i))
                            ' The same formatting split as for steals keeps totals under 1,000
                            ' from being padded by the "0,000" format.
                            If .CareerBlocks >= 1000 Then
                                sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & Format(.CareerBlocks, "0,000") & " blocks" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerBlocks) & " to go" & "</td></tr>")
                            Else
                                sTableData.Append("<tr>" & "<td style='font-size:11px'><a playerID = " & .PlayerID & " class='player-link'>" & .GetFirstName & " " & .GetLastName() & "</a></td>" & "<td style='font-size:11px'>" & CStr(.CareerBlocks) & " blocks" & "</td>" & "<td style='font-size:11px'>" & CStr(k - .CareerBlocks) & " to go" & "</td></tr>")
                            End If
                        End With
                    End If
                Next
            Next
        End If
        ' The closing tbody is appended whether or not any band matched, completing the fragment
        ' returned to the caller.
        sTableData.Append("</tbody>")
        Return sTableData.ToString()
    End Function
 End Class
