Imports System.IO

Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own random temp folder, which the constructor makes the current
    ''' directory, so the form's users.csv is expected to land there. Dispose deletes the folder
    ''' with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly startFolder As String = Environment.CurrentDirectory
    Private ReadOnly form As New Form1()

    Public Sub New()
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Environment.CurrentDirectory = startFolder
        Directory.Delete(folder, True)
    End Sub

    Private Sub PressStart(url As String)
        form.Controls("urlTXT").Text = url
        ' PerformClick does not return until the click handler finishes. This timer closes every
        ' other open form, such as a message box, every 200 ms so that a dialog raised during the
        ' scrape cannot hang the test. It is disposed afterwards so it stops firing.
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If box IsNot form Then box.Close()
                                    Next
                                End Sub
        CType(form.Controls("Button1"), Button).PerformClick()
        closer.Dispose()
    End Sub

    Private Function LikesPage(Optional name As String = "likes.html", Optional more As String = "") As String
        Dim page As String = Path.Combine(folder, name)
        ' The page holds two users in "fsl fwb fcb" divs, each with a link, a name and an eng_tid
        ' in data-gt, followed by a See More link. The optional more is inserted after the second
        ' user.
        File.WriteAllText(page, "<html><body>" &
            "<div class=""fsl fwb fcb""><a href=""https://example.com/ann"" data-gt='{""eng_tid"":""101""}'>Ann Lee</a></div>" &
            "<div class=""fsl fwb fcb""><a href=""https://example.com/bob"" data-gt='{""eng_tid"":""202""}'>Bob Ray</a></div>" & more &
            "<A href=""#"">See More</A></body></html>")
        Return New Uri(page).AbsoluteUri
    End Function

    Private Function Rows() As String()
        Return CType(form.Controls("ListView1"), ListView).Items.Cast(Of ListViewItem)().
            Select(Function(item) String.Join(",", item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    <Fact>
    Public Sub StartShowsTheEmptyForm()
        Assert.Equal("Facebook Likes Scrape", form.Text)
        Assert.NotNull(form.Icon)
        Assert.Equal("0", form.Controls("Label1").Text)
        Assert.Empty(Rows())
    End Sub

    <Fact>
    Public Sub StartScrapesTheLikesPageIntoTheListAndUsersCsv()
        PressStart(LikesPage())
        Dim expected As String() = {"Ann Lee,101,https://example.com/ann", "Bob Ray,202,https://example.com/bob"}
        Assert.Equal(expected, Rows())
        Assert.Equal("2 Users Scraped", form.Controls("Label1").Text)
        Assert.Equal(expected, File.ReadAllLines(Path.Combine(folder, "users.csv")))
    End Sub

    <Fact>
    Public Sub StartScrapesTheUsersThatLoadAfterScrollingToSeeMore()
        ' The loaded page repeats Ann and Bob and adds Cy, so three distinct users should result.
        Dim loaded As String = LikesPage("loaded.html", "<div class=""fsl fwb fcb""><a href=""https://example.com/cy"" data-gt='{""eng_tid"":""303""}'>Cy Fox</a></div>")
        ' the page's script loads one more user once Start has read the page and scrolls down to See More
        Dim status As ToolStripItem = CType(form.Controls("StatusStrip1"), StatusStrip).Items(0)
        AddHandler status.TextChanged, Sub()
                                           ' Navigating to the loaded page replaces the document
                                           ' mid-scrape, standing in for the script that fetches
                                           ' more users.
                                           If status.Text.StartsWith("Scrolling") Then CType(form.Controls("WebBrowser1"), WebBrowser).Navigate(loaded)
                                       End Sub
        PressStart(LikesPage())
        Assert.Equal(3, Rows().Length)
        Assert.Equal("3 Users Scraped", form.Controls("Label1").Text)
    End Sub

    <Fact>
    Public Sub StartPressedTwiceKeepsEachUserOnce()
        Dim page As String = LikesPage()
        PressStart(page)
        ' A second scrape of the same page must add no duplicate rows or CSV lines, so the counts
        ' stay at 2.
        PressStart(page)
        Assert.Equal(2, Rows().Length)
        Assert.Equal("2 Users Scraped", form.Controls("Label1").Text)
        Assert.Equal(2, File.ReadAllLines(Path.Combine(folder, "users.csv")).Length)
    End Sub

    <Fact>
    Public Sub StartWithAnEmptyAddressFindsNoUser()
        ' An empty address must leave the list empty and the counter at its starting "0".
        PressStart("")
        Assert.Empty(Rows())
        Assert.Equal("0", form.Controls("Label1").Text)
    End Sub
End Class
