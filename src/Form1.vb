Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Public Class Form1

    ''' <summary>
    ''' Holds every profile added on any click. Duplicates are detected through FanProfile.Equals,
    ''' so a repeated click skips rows it has already seen.
    ''' </summary>
    Dim fanslist As List(Of FanProfile) = New List(Of FanProfile)
    ''' <summary>
    ''' Collects CSV lines across all clicks. Each run therefore rewrites users.csv with every row
    ''' gathered so far, not just the rows from that run.
    ''' </summary>
    Dim out As StringBuilder = New StringBuilder()
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim url As String = urlTXT.Text.Trim()
        Dim pagetext As String = Nothing
        WebBrowser1.Navigate(url)
        ToolStripStatusLabel1.Text = "Navigating to " + url
        ' Pumps window messages until the browser reports Complete, so the handler waits while the
        ' form stays responsive.
        While WebBrowser1.ReadyState <> WebBrowserReadyState.Complete
            Application.DoEvents()
        End While
        Application.DoEvents()
        pagetext = WebBrowser1.DocumentText

        Dim itemtext As String = Nothing
        ' The check uses the markup casing that DocumentText returns. If no such link is present,
        ' the page is parsed as first loaded.
        If pagetext.Contains("See More</A>") Then
            ToolStripStatusLabel1.Text = "Scrolling Down to the bottom of the page to load more users"
            Dim elementCollection As HtmlElementCollection = WebBrowser1.Document.GetElementsByTagName("a")
            For Each tmpElement As HtmlElement In elementCollection
                Try
                    Application.DoEvents()

                    ' Scrolls each anchor whose text is exactly "See More" into view so the page
                    ' loads more users. An exception on one element is swallowed and the loop
                    ' moves on.
                    If tmpElement.OuterText = "See More" Then
                        tmpElement.ScrollIntoView(True)
                    End If
                Catch ex As Exception

                End Try

            Next
            Application.DoEvents()
            ' Only content present after this single message pump is captured for parsing.
            pagetext = WebBrowser1.DocumentText

        End If

        ToolStripStatusLabel1.Text = "Beginning of users scraping"
        ' The lazy pattern stops at the first closing div after each opening tag. Singleline lets
        ' a block span lines, and IgnoreCase matches both DIV and div.
        Dim itemmatches As MatchCollection = Regex.Matches(pagetext, "(<DIV class=""fsl fwb fcb"">.*?</div>)", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
        For i As Integer = 0 To itemmatches.Count - 1
            Application.DoEvents()
            itemtext = itemmatches(i).Value.Trim()
            Dim id As String = Nothing
            Dim href As String = Nothing
            Dim title As String = Nothing
            Dim tmpfan As FanProfile = New FanProfile


            href = Regex.Match(itemtext, "(href="".*?"")", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Value.Trim()
            ' Keeps only the quoted value; for example href="/a/b" becomes /a/b. This gives an
            ' empty string when no href is found.
            href = Regex.Replace(href, "href=", "").Replace("""", "").Trim()
            id = Regex.Match(itemtext, "(eng_tid"":"".*?"")", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Value
            ' Takes the text after eng_tid":" up to the next quote, or an empty string if the key
            ' is absent.
            id = Regex.Replace(id, "eng_tid"":""", "", RegexOptions.IgnoreCase).Trim().Replace("""", "").Trim()
            title = Regex.Match(itemtext, "(<a .*?</a>)", RegexOptions.Singleline Or RegexOptions.IgnoreCase).Value
            ' Takes the text between the first > and the next < inside the first anchor. Newlines
            ' become spaces, and each double space is collapsed in a single pass.
            title = Regex.Match(title, "(>.*?<)", RegexOptions.Singleline).Value.Replace("<", "").Replace(">", "").Trim().Replace(Environment.NewLine, " ").Replace("  ", " ").Trim()
            tmpfan.id = id
            tmpfan.url = href
            tmpfan.username = title
            If fanslist.Contains(tmpfan) = False Then
                fanslist.Add(tmpfan)
                Dim lstvitem As ListViewItem = ListView1.Items.Add(title)
                lstvitem.SubItems.Add(tmpfan.id)
                lstvitem.SubItems.Add(tmpfan.url)
                ' Quotes the name and doubles its inner quotes when needed; for example Jo "J",
                ' Smith becomes "Jo ""J"", Smith". The id and url are written as they are.
                Dim csvname As String = If(tmpfan.username.Contains(",") Or tmpfan.username.Contains(""""), """" + tmpfan.username.Replace("""", """""") + """", tmpfan.username)
                Dim csvline As String = csvname + "," + tmpfan.id + "," + tmpfan.url
                out.AppendLine(csvline)
                Label1.Text = fanslist.Count & " Users Scraped"
            End If
        Next
        ' The relative path resolves against the current working directory. Trim drops the final
        ' line break.
        IO.File.WriteAllText("users.csv", out.ToString().Trim())
        ToolStripStatusLabel1.Text = "Scrapping Finished, Data saved to users.csv in the application folder"
        MsgBox("Scrapping Finished, Data saved to users.csv in the application folder", MsgBoxStyle.Information)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate("http://facebook.com")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://toolmaker-site.example")
    End Sub
End Class

Public Class FanProfile
    Property id As String
    Property username As String
    Property url As String

    ''' <summary>
    ''' Two profiles are equal only when their id, username and url all match.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As FanProfile = TryCast(obj, FanProfile)
        Return other IsNot Nothing AndAlso other.username = username AndAlso other.id = id AndAlso other.url = url
    End Function
End Class
