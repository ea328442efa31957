Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' One SiteFixture, and so one running site, is shared by every test in this class.
''' </summary>
Public Class PageTests
    Implements IClassFixture(Of SiteFixture)

    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ''' <summary>
    ''' Fields alternate name then value, so the count must be even; a repeated name keeps its last
    ''' value.
    ''' </summary>
    Private Function Post(ParamArray fields As String()) As HttpResponseMessage
        Dim form As New Dictionary(Of String, String)
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Return site.Client.PostAsync(SiteFixture.PageUrl, New FormUrlEncodedContent(form)).Result
    End Function

    <Fact>
    Public Sub GetShowsTheWholePage()
        Dim page = site.Client.GetStringAsync(SiteFixture.PageUrl).Result

        ' The site's styling follows the stylesheet link and the title; the head segment of the
        ' string resource ends the head.
        Assert.Matches("<head id=""Head1""><link rel=""shortcut icon""[^>]*/><link href=""[^""]*stylesheet-8000\.css""[^>]*/><title>\s*\S+\s*</title>\s*" &
                       "<style type=""text/css"">\s*\.PageBackground \{ background-color: #e8eef4; \}\s*\.title \{ color: #a4262c; \}\s*</style>\s*" &
                       "<meta charset=""utf-8"" />[^<]*(<meta [^>]*>\s*)*</head>", page)
        ' The page request manager's client call must be present, ending with the async postback
        ' timeout of 3600.
        Assert.Contains("_updateControls([], [], [], 3600);", page)
        Assert.Matches("<div class=""Header"">\s*<img src=""/images/logos/[^""]+""[^>]*/>\s*<div class=""Clear""></div>\s*</div>\s*<div class=""Content"">", page)
        ' The five closing tags between the message and the first script close the message's
        ' enclosing divs.
        Assert.Matches("<div id=""PageNotFoundDiv"">\s*<div class=""title""><img id=""Image2""[^>]*/> Already open in another tab</div>\s*" &
                       "<div class=""message"">(\s*<p>[^<]+</p>)+\s*</div>\s*(</div>\s*){5}<script", page)
        Assert.Contains("already open in another tab or window of this browser", page)
        ' Equal counts of opening and closing div tags serve as a rough check that the markup is
        ' balanced.
        Assert.Equal(Regex.Matches(page, "<div").Count, Regex.Matches(page, "</div>").Count)

        ' Each src or href is HTML-decoded, so &amp; in query strings becomes &, and resolved
        ' against the page URL, then must answer 200.
        For Each link As Match In Regex.Matches(page, "(?:src|href)=""([^""]+)""")
            Dim url = New Uri(New Uri(SiteFixture.PageUrl), WebUtility.HtmlDecode(link.Groups(1).Value))
            Assert.Equal(HttpStatusCode.OK, site.Client.GetAsync(url).Result.StatusCode)
        Next
    End Sub

    <Fact>
    Public Sub PostbackKeepsTheStylingThroughTheEncryptedViewStateAndRefusesMarkup()
        Dim page = site.Client.GetStringAsync(SiteFixture.PageUrl).Result
        Dim viewState = Regex.Match(page, "id=""__VIEWSTATE"" value=""([^""]+)""").Groups(1).Value
        ' The decoded view state must not contain the styling in readable form; an invalid base64
        ' value makes FromBase64String throw.
        Assert.DoesNotContain("PageBackground", Text.Encoding.UTF8.GetString(Convert.FromBase64String(viewState)))

        ' A postback carrying only the view state must still render the styling right after the
        ' title.
        Dim response = Post("__VIEWSTATE", viewState)
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Matches("</title>\s*<style type=""text/css"">\s*\.PageBackground \{ background-color: #e8eef4; \}", response.Content.ReadAsStringAsync().Result)

        ' Markup in any form field trips ASP.NET request validation, which answers 500 with its
        ' standard message.
        response = Post("__VIEWSTATE", viewState, "comment", "<script>alert(1)</script>")
        Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode)
        Assert.Contains("A potentially dangerous Request.Form value was detected", response.Content.ReadAsStringAsync().Result)
    End Sub
End Class
