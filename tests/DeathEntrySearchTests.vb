Imports System.Globalization
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Requests the page from the site that stubs/serve started, as a browser does.
Public Class DeathEntrySearchTests
    ''' <summary>
    ''' The trailing slash on the base address makes the relative page name resolve under /IP/.
    ''' </summary>
    Private Shared ReadOnly Client As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:8080/IP/")}

    ''' <summary>
    ''' The date in the dd/MM/yyyy form the date boxes use. For example, Day(-365) is the default
    ''' From date.
    ''' </summary>
    Private Shared Function Day(offset As Integer) As String
        Return Date.Today.AddDays(offset).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Open(Optional query As String = "") As String
        ' GetStringAsync throws on a non-success status, so a failing page fails the test.
        Return Client.GetStringAsync("DeathEntrySearch.aspx" & query).Result
    End Function

    ' A full postback of the page opened with query, as a click on button sends it.
    Private Shared Function PostBack(query As String, button As String, patientNo As String, fromDate As String, toDate As String) As String
        Dim fields As New Dictionary(Of String, String)
        ' The hidden __ fields come from a fresh GET, so the POST carries that page's state. The
        ' pattern expects name, id and value in that order.
        For Each m As Match In Regex.Matches(Open(query), "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            fields(m.Groups(1).Value) = m.Groups(2).Value
        Next
        ' Naming the button in __EVENTTARGET makes the page treat that control as the source of
        ' the postback.
        fields("__EVENTTARGET") = button
        fields("txtPatientidSearch") = patientNo
        fields("txtFromdate") = fromDate
        fields("txtTodate") = toDate
        Dim response = Client.PostAsync("DeathEntrySearch.aspx" & query, New FormUrlEncodedContent(fields)).Result
        Return response.EnsureSuccessStatusCode().Content.ReadAsStringAsync().Result
    End Function

    ' The DR_SLNO of each listed entry, in the order shown.
    Private Shared Function Entries(page As String) As String()
        ' Each row carries its DR_SLNO in a single-quoted hidden value.
        Return Regex.Matches(page, "id=""hdDrSlNo"" value='(\d+)'").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Warned(page As String, text As String) As Boolean
        ' text goes into the pattern unescaped, so it must not contain regex metacharacters.
        Return Regex.IsMatch(page, "ShowError\('Warning', ?'" & text)
    End Function

    <Fact>
    Public Sub OpeningListsTheEntriesOfTheLastYear()
        Dim page = Open()
        ' With no search, the range runs from 365 days ago to today.
        Assert.Contains("id=""txtFromdate"" type=""text"" value=""" & Day(-365) & """", page)
        Assert.Contains("id=""txtTodate"" type=""text"" value=""" & Day(0) & """", page)
        Assert.Equal({"4", "3", "6", "1"}, Entries(page))
        ' All four death times use the 12-hour form with AM/PM.
        Assert.Equal(4, Regex.Matches(page, "_lblDrddate_\d+"">\d\d/\d\d/\d{4} \d\d:\d\d:\d\d [AP]M<").Count)
        Assert.Contains(Day(-100) & " 04:30:00 PM", page)
    End Sub

    <Fact>
    Public Sub SearchByPatientNumberListsThatPatientOnly()
        ' The leading space and the short serial are normalized, so the box shows PT000012
        ' afterwards.
        Dim page = PostBack("", "btnSearch", " 12", Day(-365), Day(0))
        Assert.Equal({"1"}, Entries(page))
        Assert.Contains("id=""txtPatientidSearch"" type=""text"" value=""PT000012""", page)
        ' An unknown patient gives the warning and an empty list.
        page = PostBack("", "btnSearch", "999", Day(-365), Day(0))
        Assert.True(Warned(page, "No data found"))
        Assert.Empty(Entries(page))
    End Sub

    <Fact>
    Public Sub SearchByDateRangeIncludesBothDays()
        ' Both end days are included, so entries dated on either boundary still appear.
        Assert.Equal({"3", "6"}, Entries(PostBack("", "btnSearch", "", Day(-100), Day(-10))))
    End Sub

    <Fact>
    Public Sub FromDateAfterToDateOrBlankToDateIsRefused()
        ' A To date before the From date and a blank To date are both refused.
        For Each toDate In {Day(-1), ""}
            Dim page = PostBack("", "btnSearch", "", Day(0), toDate)
            Assert.True(Warned(page, "To date must be greater than From date"))
            Assert.Empty(Entries(page))
        Next
    End Sub

    <Fact>
    Public Sub BlankFromDateListsAllEntriesOfThePatient()
        ' A blank From date removes the lower bound, so entry 2, which falls outside the default
        ' year, is listed too.
        Assert.Equal({"1", "2"}, Entries(PostBack("", "btnSearch", "12", "", Day(0))))
    End Sub

    <Fact>
    Public Sub ClearResetsTheSearchAndListsAgain()
        ' Clear ignores the posted values and restores the defaults.
        Dim page = PostBack("", "btnClear", "12", "", "")
        Assert.Contains("id=""txtPatientidSearch"" type=""text"" value=""""", page)
        Assert.Contains("id=""txtFromdate"" type=""text"" value=""" & Day(-365) & """", page)
        Assert.Equal({"4", "3", "6", "1"}, Entries(page))
    End Sub

    <Fact>
    Public Sub ModuleViewsListOnlyThatModulesEntries()
        Assert.Equal({"4", "1"}, Entries(Open("?From=MD")))
        Assert.Equal({"3"}, Entries(Open("?From=MRDICD")))
        ' The postback keeps the From query, so the CA view stays filtered.
        Assert.Equal({"6"}, Entries(PostBack("?From=CA", "btnSearch", "", Day(-365), Day(0))))
        ' DrClaim lists the entries of every module.
        Assert.Equal({"4", "3", "6", "1"}, Entries(Open("?From=DrClaim")))
    End Sub
End Class
