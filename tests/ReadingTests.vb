Imports System.IO
Imports ARBOControls.PPC.SliderList

''' <summary>
''' Reading: the menu's tiles, the headline list and the story view, with the news service
''' stand-in.
''' </summary>
Public Class ReadingTests
    Inherits ProgramTest

    ''' <summary>
    ''' Section titles in menu order, index 0 to 8. "&amp;&amp;" is here because the label's Text
    ''' holds it, and a Windows Forms label with mnemonics on shows it as a single "&amp;".
    ''' </summary>
    Private Shared ReadOnly Titles As String() = {"top stories", "world", "singapore", "south east asia", "asia", "money", "sports", "science && technology", "lifestyle"}

    ''' <summary>
    ''' Scrolls the menu as a finger does until the tile shows, then taps its middle.
    ''' </summary>
    Friend Shared Sub TapTile(ByVal menu As frmSections, ByVal section As Integer)
        Dim list As SliderList = menu.sliderList1
        ' Drags a long way downward first. The list clamps its scroll at zero, so the menu ends at
        ' the top whatever the last test left, and the offsets below count from there.
        Drag(list, New Point(100, 0), New Point(100, 5000))
        ' Scroll needed to bring the tile's bottom, 160 below its top corner, into view. For
        ' example, a tile at y 400 in a list 268 high needs 400 + 160 - 268 = 292; a tile already
        ' in view gives 0.
        Dim scroll As Integer = Math.Max(0, ZenreLioItem.itemXYArr(section, 1) + 160 - list.ClientSize.Height)
        ' A drag sets the list's scroll to its start value minus the finger's movement, so moving
        ' up by exactly scroll pixels lifts the content that far.
        Drag(list, New Point(100, 1000), New Point(100, 1000 - scroll))
        ' Taps 90 right of and 80 below the tile's corner, shifted up by the scroll just applied.
        ' With the example above, y is 400 + 80 - 292 = 188.
        Tap(list, ZenreLioItem.itemXYArr(section, 0) + 90, ZenreLioItem.itemXYArr(section, 1) + 80 - scroll)
    End Sub

    Friend Shared Function OpenSection(ByVal service As TestService, ByVal section As Integer) As frmSectionNews
        TapTile(StartOnline(service), section)
        Return Shown(Of frmSectionNews)()
    End Function

    Private Shared Function Headline(ByVal news As frmSectionNews, ByVal index As Integer) As HeadlineCheckItem
        Return CType(news.sliderList1.Items(index), HeadlineCheckItem)
    End Function

    <Fact>
    Public Sub ATapOnEachTileOpensItsSectionWithTheTilePressed()
        Using service As New TestService()
            Dim menu As frmSections = StartOnline(service)
            Dim tile As ZenreLioItem = CType(menu.sliderList1.Items(0), ZenreLioItem)
            ' Reference colours from the world tile's normal and pressed pictures. Every tile's
            ' corner is compared with these two values below.
            Dim normal As Integer = Pixel(Global.TelviRix.My.Resources.sect_world)
            Dim pressed As Integer = Pixel(Global.TelviRix.My.Resources.sect_world_down)

            For section As Integer = 0 To 8
                ' One pixel inside the tile's top-left corner, in the coordinates of the tile
                ' picture. Index 0 of itemXYArr gives x and index 1 gives y.
                Dim corner As New Point(ZenreLioItem.itemXYArr(section, 0) + 1, ZenreLioItem.itemXYArr(section, 1) + 1)
                Dim pressedShown As Boolean = False
                ' The list's tap repaints before it raises OnItemFocused, so this Paint handler
                ' can see the pressed picture before the section form opens. Checking after the
                ' tap would find the menu already hidden.
                Dim painted As PaintEventHandler = Sub(s, e) pressedShown = pressedShown Or Pixel(tile.Picture, corner.X, corner.Y) = pressed
                AddHandler menu.sliderList1.Paint, painted
                TapTile(menu, section)
                ' Removed each round so the next section gets a fresh handler with its own corner
                ' and flag.
                RemoveHandler menu.sliderList1.Paint, painted

                Dim news As frmSectionNews = Shown(Of frmSectionNews)()
                Assert.False(menu.Visible)
                Assert.Equal(Titles(section), news.lblSectionTitle.Text)
                ' The first headline of each section is that section's story 1.
                Assert.Equal("Headline " & TestService.StoryId(section, 1), Headline(news, 0).Text)
                Assert.True(pressedShown, "pressed tile " & section)

                Click(news.pbBack)
                Assert.True(menu.Visible)
                ' Back on the menu, the tile shows its normal picture again and section holds -1.
                Assert.Equal(normal, Pixel(tile.Picture, corner.X, corner.Y))
                Assert.Equal(-1, tile.section)
            Next

            ' A tap between the tiles opens nothing.
            Drag(menu.sliderList1, New Point(100, 0), New Point(100, 5000))
            ' With the menu scrolled to the top, y 175 falls between tiles.
            Tap(menu.sliderList1, 100, 175)
            Assert.True(menu.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheHeadlineListShowsPagesPicturesReadStoriesAndMovesBetweenSections()
        Using service As New TestService()
            ' A story read before, and a picture already in the cache for the second headline.
            settingsFile.loadSettings()
            settingsFile.loadReadArticles()
            settingsFile.readArticle(TestService.Link(2, 3))
            settingsFile.saveReadArticles()
            ' s202.jpg is the cached picture for the second headline. It is filled red, and the
            ' test later expects that red as the thumbnail.
            Using cached As New Bitmap(120, 90), file As New FileStream(Cache & "s202.jpg", FileMode.Create)
                Graphics.FromImage(cached).Clear(Color.Red)
                cached.Save(file, Imaging.ImageFormat.Jpeg)
            End Using
            Dim news As frmSectionNews = OpenSection(service, 2)
            Dim list As SliderList = news.sliderList1

            Assert.Equal("singapore", news.lblSectionTitle.Text)
            ' Page 1 holds stories 1 to 10, and "Page 2 >>" is item 10.
            Assert.Equal(Enumerable.Range(1, 10).Select(Function(n) "Headline " & TestService.StoryId(2, n)).Concat({"Page 2 >>"}), Texts(list))
            Assert.Equal("Line 201", Headline(news, 0).HeadlineText)
            ' Only the red channel is bounded, not matched exactly, since the picture went through
            ' JPEG.
            Assert.True(Color.FromArgb(Pixel(Headline(news, 1).Thumbnail, 40, 40)).R > 200)
            Assert.Equal(Pixel(Global.TelviRix.My.Resources.nothumb), Pixel(Headline(news, 0).Thumbnail, 40, 40))
            Assert.Equal(Color.Gray, Headline(news, 2).TextColor)
            Assert.Equal(list.ForeColor, Headline(news, 0).TextColor)

            ' Item 10 is "Page 2 >>". Page 2 then starts with "<< Page 1" at 0, has stories 11 to
            ' 20 at 1 to 10, and "Page 3 >>" at 11.
            TapItem(list, 10)
            Assert.Equal({"<< Page 1"}.Concat(Enumerable.Range(11, 10).Select(Function(n) "Headline " & TestService.StoryId(2, n))).Concat({"Page 3 >>"}), Texts(list))
            ' Page 3 has only stories 21 to 25, so section 2 holds 25 stories and this page has no
            ' next link.
            TapItem(list, 11)
            Assert.Equal({"<< Page 2"}.Concat(Enumerable.Range(21, 5).Select(Function(n) "Headline " & TestService.StoryId(2, n))), Texts(list))
            ' Item 0 is "<< Page 2", back to the page whose item 1 is story 211.
            TapItem(list, 0)
            Assert.Equal("Headline 211", Texts(list)(1))

            ' Sections: the buttons and sideways swipes, wrapping at both ends.
            Click(news.pbNext)
            Assert.Equal("south east asia", news.lblSectionTitle.Text)
            ' A leftward swipe goes to the next section. The vertical move of 10 stays within the
            ' list's tap slop, so the list does not scroll; the 160 sideways is far too long for a
            ' tap.
            Drag(list, New Point(200, 100), New Point(40, 110))
            Assert.Equal("asia", news.lblSectionTitle.Text)
            ' Rightward swipe back to south east asia; pbPrev then returns to singapore.
            Drag(list, New Point(40, 100), New Point(200, 90))
            Click(news.pbPrev)
            Assert.Equal("singapore", news.lblSectionTitle.Text)
            ' Six steps from singapore (2) reach lifestyle (8); one more wraps to top stories, and
            ' a rightward swipe there wraps back to lifestyle.
            For i As Integer = 1 To 6
                Click(news.pbNext)
            Next
            Assert.Equal("lifestyle", news.lblSectionTitle.Text)
            Click(news.pbNext)
            Assert.Equal("top stories", news.lblSectionTitle.Text)
            Drag(list, New Point(40, 100), New Point(200, 100))
            Assert.Equal("lifestyle", news.lblSectionTitle.Text)

            Click(news.pbBack)
            Assert.False(news.Visible)
            Assert.NotNull(Shown(Of frmSections)())
        End Using
    End Sub

    <Fact>
    Public Sub AStoryShowsItsTextAndPictureIsMarkedReadAndComesFromTheCacheOnceRead()
        Using service As New TestService()
            Dim news As frmSectionNews = OpenSection(service, 0)
            TapItem(news.sliderList1, 1)
            Dim story As frmNewsItem = Shown(Of frmNewsItem)()

            Assert.False(news.Visible)
            Assert.Equal("Title 002", story.lblTitle.Text)
            Assert.Equal({"Subtitle 002", "15 Dec 2026         By Reporter 002" & vbNewLine & "Text of story 002."}, Texts(story.sliderList1))
            Assert.True(settingsFile.isReadArticle(TestService.Link(0, 2)))
            Assert.Equal(Color.Gray, Headline(news, 1).TextColor)

            ' The picture: downloaded, cached, in the small frame and as the headline's thumbnail.
            Assert.True(PumpUntil(Function() story.pbSmall.Visible))
            Assert.True(story.pbEnlarge.Visible)
            Assert.True(File.Exists(Cache & "s002.jpg"))
            ' The thumbnail is now taken from the downloaded picture instead of the no-thumbnail
            ' image. A range is used because the cache holds it as JPEG.
            Assert.InRange(CInt(Color.FromArgb(Pixel(Headline(news, 1).Thumbnail, 40, 40)).B), 130, 190)

            ' The picture view with its caption, and back by a tap on the picture or by Back.
            Click(story.pbSmall)
            Assert.False(story.pnlNEWS.Visible)
            Assert.Equal({"Title 002", "Caption 002"}, story.sliderList1.Items.OfType(Of TextItem).Select(Function(i) i.Text))
            Assert.Same(story.pbSmall.Image, story.sliderList1.Items.OfType(Of ImageItem).Single().Picture)
            Tap(story.sliderList1, 100, 70)
            Assert.True(story.pnlNEWS.Visible)
            Click(story.pbEnlarge)
            Assert.False(story.pnlNEWS.Visible)
            Click(story.pbBack)
            Assert.True(story.pnlNEWS.Visible)
            Assert.Equal("Subtitle 002", Texts(story.sliderList1)(0))

            ' Back closes the story; read again with the service gone, it comes from the cache.
            Click(story.pbBack)
            Assert.False(story.Visible)
            Assert.True(news.Visible)
            ' With the service stopped, the story can only come from the cache, and no message may
            ' be shown.
            service.Stop()
            TapItem(news.sliderList1, 1)
            Assert.True(story.Visible)
            Assert.Equal("Title 002", story.lblTitle.Text)
            Assert.Empty(Messages())
        End Using
    End Sub

    <Fact>
    Public Sub APictureThatComesAfterItsStoryWasLeftStaysWithThatStory()
        ' Port 0 lets the system pick a free port. Nothing accepts on it until the test does, so
        ' the picture request waits.
        Dim slow As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        slow.Start()
        Using service As New TestService()
            ' Story 002's picture comes from an address that answers only when the test lets it.
            Dim storyFile As String = Path.Combine(service.Folder, "stories", "STIStory_002.xml")
            Dim story002 As XDocument = XDocument.Load(storyFile)
            ' The address is absolute, so the service's Resolve passes it through unchanged to the
            ' client.
            story002.Root.Element("Table").Element("storyImg").Value = "http://127.0.0.1:" & CType(slow.LocalEndpoint, Net.IPEndPoint).Port & "/pic002.jpg"
            story002.Save(storyFile)
            Dim news As frmSectionNews = OpenSection(service, 0)
            TapItem(news.sliderList1, 1)
            Dim story As frmNewsItem = Shown(Of frmNewsItem)()
            ' Leaves story 002 for 003 while its picture is still held back.
            Click(story.pbNext)
            Assert.Equal("Title 003", story.lblTitle.Text)

            Assert.True(PumpUntil(Function() slow.Pending(), 10))
            Using client As Net.Sockets.TcpClient = slow.AcceptTcpClient(), stream As Net.Sockets.NetworkStream = client.GetStream()
                Dim request As New StreamReader(stream)
                ' Reads the request's header lines up to the blank line that ends them, then
                ' answers.
                Do Until String.IsNullOrEmpty(request.ReadLine())
                Loop
                Dim picture As Byte() = File.ReadAllBytes(Path.Combine(service.Folder, "files", "pic002.jpg"))
                ' A minimal HTTP/1.0 answer; Content-Length tells the client where the picture
                ' ends.
                Dim header As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: image/jpeg" & vbCrLf & "Content-Length: " & picture.Length & vbCrLf & vbCrLf)
                stream.Write(header, 0, header.Length)
                stream.Write(picture, 0, picture.Length)
            End Using

            ' The picture is cached as story 002's; story 003 has none and shows none.
            Assert.True(PumpUntil(Function() File.Exists(Cache & "s002.jpg"), 10))
            ' Gives the late picture time to show in story 003's view, if it were wrongly applied
            ' there.
            Pump(1500)
            Assert.False(story.pbSmall.Visible)
            Assert.False(File.Exists(Cache & "s003.jpg"))
        End Using
        slow.Stop()
    End Sub

    <Fact>
    Public Sub NextAndPreviousStoryCrossPagesAndCloseTheStoryAtEitherEnd()
        Using service As New TestService()
            Dim news As frmSectionNews = OpenSection(service, 2)
            ' Item 9 is the tenth headline, story 210, the last on page 1.
            TapItem(news.sliderList1, 9)
            Dim story As frmNewsItem = Shown(Of frmNewsItem)()
            Assert.Equal("Title 210", story.lblTitle.Text)

            ' Story 211 is on page 2, so the headline list turns to that page too; going back to
            ' 210 turns it back to page 1.
            Click(story.pbNext)
            Assert.Equal("Title 211", story.lblTitle.Text)
            Assert.Equal("<< Page 1", Texts(news.sliderList1)(0))
            KeyUp(story, Keys.Left)
            Assert.Equal("Title 210", story.lblTitle.Text)
            Assert.Equal("Page 2 >>", Texts(news.sliderList1).Last())
            Drag(story.sliderList1, New Point(200, 50), New Point(40, 60))
            Assert.Equal("Title 211", story.lblTitle.Text)
            KeyUp(story, Keys.Right)
            Assert.Equal("Title 212", story.lblTitle.Text)
            ' Rightward swipe from 212 to 211; pbPrev then gives 210.
            Drag(story.sliderList1, New Point(40, 50), New Point(200, 50))
            Click(story.pbPrev)
            Assert.Equal("Title 210", story.lblTitle.Text)

            ' Past the last story of the last page, and before the first of the first, the story
            ' closes.
            For i As Integer = 1 To 15
                Click(story.pbNext)
            Next
            Assert.Equal("Title 225", story.lblTitle.Text)
            Click(story.pbNext)
            Assert.False(story.Visible)
            Assert.True(news.Visible)
            ' The list is left on page 3. Two taps on item 0 go to page 2 and then page 1, and the
            ' third opens story 201.
            TapItem(news.sliderList1, 0)
            TapItem(news.sliderList1, 0)
            TapItem(news.sliderList1, 0)
            Assert.True(story.Visible)
            Assert.Equal("Title 201", story.lblTitle.Text)
            Click(story.pbPrev)
            Assert.False(story.Visible)
            Assert.True(news.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheTextSizeStepsBetween8And16AndIsSaved()
        Using service As New TestService()
            Dim news As frmSectionNews = OpenSection(service, 1)
            TapItem(news.sliderList1, 0)
            Dim story As frmNewsItem = Shown(Of frmNewsItem)()
            ' The last text item of the story view holds the story text, whose font follows the
            ' text size.
            Dim storyFont As Func(Of Single) = Function() story.sliderList1.Items.OfType(Of TextItem).Last().Font.Size

            ' Ten steps up end at 16, so the size stops at its upper bound rather than growing
            ' further.
            For i As Integer = 1 To 10
                Click(story.pbEnlargeText)
            Next
            Assert.Equal(16, settingsFile.fontSize)
            Assert.Equal(16, storyFont())
            Click(story.pbDislargeText)
            Assert.Equal(15, storyFont())
            Assert.Equal("15", Saved("fontSize"))

            ' From 15, seven steps reach 8; the remaining three must leave it there.
            For i As Integer = 1 To 10
                Click(story.pbDislargeText)
            Next
            Assert.Equal(8, settingsFile.fontSize)
            Assert.Equal(8, storyFont())
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes)>
    <InlineData(DialogResult.No)>
    Public Sub OpenInBrowserHandsTheLinkToTheDesktopAfterYes(ByVal answer As DialogResult)
        Using service As New TestService(), desktop As New FakeOpener()
            Dim news As frmSectionNews = OpenSection(service, 3)
            TapItem(news.sliderList1, 0)
            ' Set before the click that puts the question.
            Support.Answer = answer

            Click(Shown(Of frmNewsItem)().pbOpenInBrowser)

            Assert.Equal({"Open link in Browser?" & vbLf}, Support.MessageBoxes)
            ' Yes should hand over the story's link; No should hand over nothing.
            Dim expected As String() = If(answer = DialogResult.Yes, {TestService.Link(3, 1)}, New String() {})
            Assert.Equal(expected, desktop.Opened(expected.Length))
        End Using
    End Sub

    <Fact>
    Public Sub AStoryNeitherCachedNorServedIsReportedAndTheListComesBack()
        Using service As New TestService()
            Dim news As frmSectionNews = OpenSection(service, 0)
            ' The list was fetched while the service ran. Story 1 was never opened, so it is
            ' neither cached nor servable, and it must not be marked read.
            service.Stop()

            TapItem(news.sliderList1, 0)

            Assert.Equal({"This article was not synced and cannot be displayed at the moment."}, Messages())
            Assert.True(news.Visible)
            Assert.Null(Shown(Of frmNewsItem)())
            Assert.False(settingsFile.isReadArticle(TestService.Link(0, 1)))
        End Using
    End Sub

End Class
