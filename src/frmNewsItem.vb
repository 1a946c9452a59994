''' <summary>
''' Shows one news story for a parent list form. loadStory reads the story's dataset from a local
''' XML cache or from the web service, fills the title, subtitle and body into a slider list, and
''' hides the parent. The story's picture is fetched on a worker thread that leaves its result in
''' imgImg and imgRes. A timer on the UI thread polls those two fields, then places the thumbnail
''' beside the title or drops it. Tapping the thumbnail swaps the list into a picture view of title,
''' picture and caption; back, the back key or focusing the picture item swaps it back. Next and
''' previous, by button, arrow key or horizontal swipe, are passed to the parent's nextStory and
''' prevStory.
''' </summary>
Public Class frmNewsItem
    Dim ST As ws.wsTelteNia
    ''' <summary>
    ''' Link of the story now shown; the image worker compares its own link against this field to
    ''' learn whether its result still applies.
    ''' </summary>
    Dim storyURL As String
    Dim frmParent As frmSectionNews

    Dim imgURL As String
    ''' <summary>
    ''' Image state shared with the worker thread: -1 means nothing is ready, 0 means imgImg holds a
    ''' picture, 1 means loading failed.
    ''' </summary>
    Dim imgRes As Int32 = -1
    Dim imgImg As Image
    Dim imgcaption As String
    Dim story As String
    Dim substory As String

#Region "Gestures"
    Dim gesture As Boolean = False
    Dim mseX As Int32 = -1
    Dim mseY As Int32 = -1
    ''' <summary>
    ''' Swipe thresholds are taken once, when the object is built, from the form's size at that
    ''' moment. With a width of 240 and a height of 320, a swipe must move more than 60 across and
    ''' less than 48 up or down.
    ''' </summary>
    Dim deltaXMin As Int32 = Me.Width * 0.25
    Dim deltaYMin As Int32 = Me.Height * 0.15
#End Region


    ''' <summary>
    ''' The parent form receives the close, next and previous requests and has its current list item
    ''' greyed once a story is read.
    ''' </summary>
    Public Sub New(ByRef inST As ws.wsTelteNia, ByVal inParent As frmSectionNews)
        InitializeComponent()
        ST = inST
        frmParent = inParent
        loadCommandsImages()
        Me.Icon = My.Resources.icon

        ' The list's starting font size comes from the saved setting, so the size chosen in an
        ' earlier session is kept.
        Me.sliderList1.Font = New Font(Me.sliderList1.Font.Name, settingsFile.fontSize, FontStyle.Regular)
        Me.sliderList1.IndicatorBitmap = My.Resources.sliderBar
    End Sub

#Region "Graphics"
    Private Sub loadCommandsImages()
        Me.pbPrev.Image = My.Resources.controls_prv
        Me.pbBack.Image = My.Resources.controls_back
        Me.pbDislargeText.Image = My.Resources.controls_fontminus
        Me.pbEnlargeText.Image = My.Resources.controls_fontplus
        Me.pbNext.Image = My.Resources.controls_nxt
        Me.pbEnlarge.Image = My.Resources.controls_plus
        Me.pbOpenInBrowser.Image = My.Resources.controls_web

        ' On Sundays the header shows a separate image.
        If Today.DayOfWeek = DayOfWeek.Sunday Then
            Me.pbHeader.Image = My.Resources.sunheader
        Else
            Me.pbHeader.Image = My.Resources.header
        End If
    End Sub
#End Region

#Region "LoadArticle"
    ''' <summary>
    ''' Runs on the UI thread each time a story is opened, including when next or previous is chosen
    ''' from this form.
    ''' </summary>
    Public Sub loadStory(ByVal inStoryURL As String)
        ' removeImage runs first, so it resets imgRes to -1 before storyURL changes, and the timer
        ' cannot show the previous story's picture.
        removeImage()
        storyURL = inStoryURL
        ' Load localy if possible and HaveSchema. 
        ' Load from the web otherwise

        Dim ds As DataSet
        Dim CachePath As String = settingsFile.cachePath & "c\s"
        ' The file name is the link's last segment with ".html" and "STIStory_" removed. A link
        ' ending in STIStory_123.html is stored as cachePath & "c\s123". The schema shares one
        ' file for all stories, at cachePath & "c\s" itself.
        Dim CacheFile As String = CachePath & storyURL.Substring(storyURL.LastIndexOf("/") + 1).Replace(".html", "").Replace("STIStory_", "")

        ' In offline mode the cache is always used. If the schema or the file is missing, the read
        ' fails and the user gets the "not synced" message.
        If (IO.File.Exists(CacheFile) And settingsFile.haveSchema) Or settingsFile.offline Then
            ds = New DataSet

            Try
                ' The schema is read before the data, so the columns keep their types when the
                ' data is loaded.
                ds.ReadXmlSchema(CachePath)
                ds.ReadXml(CacheFile)
            Catch ex As Exception
                ds = Nothing
            End Try
        Else
            Try
                ' A fresh download is written to the cache at once. The schema is written only the
                ' first time, and the haveSchema flag is saved, so later reads can take the cached
                ' branch.
                ds = ST.getStory(storyURL, settingsFile.deviceGUID)
                ds.WriteXml(CacheFile)
                If Not settingsFile.haveSchema Then
                    ds.WriteXmlSchema(CachePath)
                    settingsFile.haveSchema = True
                    settingsFile.saveSettings()
                End If
            Catch ex As Exception
                ' A failure in the download or in writing the cache leaves ds as Nothing, and the
                ' user then gets the same message as for a failed cache read.
                ds = Nothing
            End Try
        End If

        If ds Is Nothing Then
            MessageBox.Show("This article was not synced and cannot be displayed at the moment.")
            ' The parent form closes this story, and this form is never shown.
            frmParent.closeStory()
        Else
            settingsFile.readArticle(storyURL)
            ' The story is marked read in the settings, and the parent's current list item is
            ' greyed to show it.
            frmParent.curItem.TextColor = Color.Gray

            ' Only the first row of the first table is used. The picture load starts here, before
            ' the form shows, so the worker can run while the text is laid out.
            imgURL = ds.Tables(0).Rows(0).Item("storyImg")
            loadImage()

            ' The body begins with the date and the byline on one line, separated by nine spaces,
            ' then a line break and the story text.
            story = ds.Tables(0).Rows(0).Item("date") & "         " & ds.Tables(0).Rows(0).Item("by") & vbNewLine & ds.Tables(0).Rows(0).Item("story")
            imgcaption = ds.Tables(0).Rows(0).Item("prestory")
            Me.lblTitle.Text = ds.Tables(0).Rows(0).Item("title")
            substory = ds.Tables(0).Rows(0).Item("subtitle")
            redrawStoryAndSub()
            Me.Show()
            frmParent.Hide()

            If Not String.IsNullOrEmpty(imgURL) Then
                ' The timer is started only when there is a picture address. With no address,
                ' loadImage has already cleared the thumbnail.
                checkImage()
            End If

            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the story view from the stored fields. It runs when a story loads, after a font
    ''' change, and when leaving the picture view. The subtitle item is added only when the subtitle
    ''' is not empty, and it always comes before the body.
    ''' </summary>
    Private Sub redrawStoryAndSub()
        Me.sliderList1.Clear()
        Me.sliderList1.BeginUpdate()

        If Not String.IsNullOrEmpty(substory) Then
            Me.sliderList1.AddItem(drawText(substory, True))
        End If

        Me.sliderList1.AddItem(drawText(story, False))

        Me.sliderList1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Builds a plain text block from a check item by removing its icons. The subtitle gets a fixed
    ''' 8-point grey italic font, while the body follows the list font that the user can resize, in
    ''' white.
    ''' </summary>
    Private Function drawText(ByVal _stringIn As String, ByVal subtitle As Boolean) As ARBOControls.PPC.SliderList.HeadlineCheckItem
        Dim retItem As New ARBOControls.PPC.SliderList.HeadlineCheckItem(Me.sliderList1)
        retItem.IconChecked = Nothing
        retItem.IconUnchecked = Nothing
        retItem.Checked = False
        retItem.Text = _stringIn
        retItem.Tag = ""
        retItem.AutoStretch = True

        If subtitle Then
            retItem.Font = New Font(lblTitle.Font.ToString, 8, FontStyle.Italic)
            retItem.TextColor = Color.Gray
        Else
            retItem.Font = Me.sliderList1.Font
            retItem.TextColor = Color.White
        End If

        Return retItem
    End Function

    ''' <summary>
    ''' Replaces the story with the picture view: the title, then the picture, then the caption. The
    ''' "img" tag marks the picture item so SliderList1_OnItemFocused can tell it apart from the
    ''' text items, whose tag is empty.
    ''' </summary>
    Private Sub drawCaption(ByVal title As String, ByVal caption As String, ByRef image As Image)
        Me.sliderList1.Clear()
        Me.sliderList1.BeginUpdate()

        Dim imgItem As New ARBOControls.PPC.SliderList.ImageItem(Me.sliderList1)
        Dim captionItem As New ARBOControls.PPC.SliderList.TextItem(Me.sliderList1)
        Dim titleItem As New ARBOControls.PPC.SliderList.TextItem(Me.sliderList1)
        imgItem.Picture = image
        imgItem.Tag = "img"

        captionItem.Font = New Font(lblTitle.Font.ToString, 10, FontStyle.Regular)
        captionItem.TextColor = Color.White
        captionItem.Alignment = StringAlignment.Center
        captionItem.AutoStretch = True
        captionItem.Text = caption

        titleItem.Font = New Font(lblTitle.Font.ToString, 12, FontStyle.Regular)
        titleItem.TextColor = Color.White
        titleItem.AutoStretch = True
        titleItem.Text = title
        titleItem.Alignment = StringAlignment.Center

        Me.sliderList1.AddItem(titleItem)
        Me.sliderList1.AddItem(imgItem)
        Me.sliderList1.AddItem(captionItem)

        Me.sliderList1.EndUpdate()
    End Sub
#End Region

#Region "Checking Images"
    ''' <summary>
    ''' When images are turned off, no thread starts and imgRes stays -1. The thread gets the story
    ''' link and picture address as an array, because a thread start takes one argument.
    ''' </summary>
    Private Sub loadImage()
        If settingsFile.showImages Then
            If Not String.IsNullOrEmpty(imgURL) Then
                Dim loadThread As New Threading.Thread(AddressOf GetImageFromURL)
                loadThread.Name = "loadImage" & imgURL
                loadThread.Start(New String() {storyURL, imgURL})
            Else
                removeImage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and touches no controls. It is given its story's link and picture
    ''' address, and reports only through imgImg and imgRes, which tmrImg polls every 500 ms, while
    ''' that story still shows. A cached picture is used before any download.
    ''' </summary>
    Private Sub GetImageFromURL(ByVal urls As Object)
        Dim forStory As String = urls(0)
        Dim img As Image = Nothing
        Dim res As Int32 = 1
        ' The picture's cache name is the story's cache name with ".jpg" in place of ".html", for
        ' example "c\s123.jpg".
        Dim CacheFile As String = settingsFile.cachePath & "c\s" & forStory.Substring(forStory.LastIndexOf("/") + 1).Replace(".html", ".jpg").Replace("STIStory_", "")
        If System.IO.File.Exists(CacheFile) Then
            Try
                ' The picture is copied, so the file is closed at once.
                Using fs As IO.FileStream = System.IO.File.OpenRead(CacheFile), cached As New Bitmap(fs)
                    img = New Bitmap(cached)
                End Using
                res = 0
            Catch ex As Exception
                res = 1
            End Try
        Else
            Try
                Dim req As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(urls(1)), System.Net.HttpWebRequest)

                ' The bitmap reads from the response stream, so it is copied before the response is
                ' closed; the response is closed also when the data is no picture.
                Using response As System.Net.HttpWebResponse = DirectCast(req.GetResponse(), System.Net.HttpWebResponse), received As New Bitmap(response.GetResponseStream())
                    img = New Bitmap(received)
                End Using
                Using fs As New IO.FileStream(CacheFile, IO.FileMode.Create)
                    ' The downloaded picture is saved as JPEG, so the next opening of this story
                    ' takes the cached branch.
                    img.Save(fs, Imaging.ImageFormat.Jpeg)
                End Using

                res = 0
            Catch ex As Exception
                res = 1
            End Try
        End If
        ' A story that no longer shows drops its picture.
        If forStory = storyURL Then
            ' imgImg is set before imgRes, so a timer tick that sees 0 already finds the picture
            ' in place.
            imgImg = img
            imgRes = res
        End If
    End Sub

    Private Sub checkImage()
        Me.tmrImg.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer is disabled before acting, so each result is handled once. While imgRes is -1 the
    ''' timer keeps polling.
    ''' </summary>
    Private Sub tmrImg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrImg.Tick
        ' 0 image got back and load it, 1 remove image
        If imgRes = 1 Then
            Me.tmrImg.Enabled = False
            removeImage()
        ElseIf imgRes = 0 Then
            Me.tmrImg.Enabled = False
            addImage()
        End If
    End Sub

    ''' <summary>
    ''' Returns to the no-picture layout, with the title at full width and the enlarge button
    ''' hidden. It is also the fallback for failed loads and for layout errors.
    ''' </summary>
    Private Sub removeImage()
        Me.imgURL = Nothing
        Me.imgRes = -1
        Me.pbSmall.Image = Nothing
        Me.pbSmall.Visible = False

        Me.lblTitle.Size = New Size(Me.Width, Me.lblTitle.Height)
        Me.pbEnlarge.Visible = False
    End Sub

    ''' <summary>
    ''' The -1 guard covers a tick that comes after a reset.
    ''' </summary>
    Private Sub addImage()
        ' draw image
        If imgRes = -1 Then Exit Sub

        Try
            'Image is at most half the width of the screen. Title is reduced accordingly
            Me.pbSmall.Width = Me.lblTitle.Height / imgImg.Height * imgImg.Width
            If Me.pbSmall.Width >= Me.Width / 2 Then
                Me.pbSmall.Width = Me.Width / 2
            End If
            Me.lblTitle.Size = New Size(Me.Width - Me.pbSmall.Width, Me.lblTitle.Height)
            'size the pictureBox appropriatly
            Me.pbSmall.Location = New Point(Me.lblTitle.Width, Me.pbSmall.Location.Y)
            ' The enlarge button sits on the bottom-left corner of the thumbnail.
            Me.pbEnlarge.Location = New Point(Me.pbSmall.Location.X, Me.pbSmall.Location.Y + Me.pbSmall.Height - Me.pbEnlarge.Height)

            Me.pbSmall.Image = imgImg
            Me.pbSmall.Visible = True
            Me.pbEnlarge.Visible = True
            ' The field lets go of the picture once the picture box holds it. The parent form is
            ' told afterwards.
            imgImg = Nothing
            frmParent.reloadImage()
        Catch ex As Exception
            removeImage()
        End Try
    End Sub
#End Region

#Region "Button _ Click"
    Private Sub SliderList1_OnItemFocused(ByVal Item As ARBOControls.PPC.SliderList.IItem) Handles sliderList1.OnItemFocused
        ' Focusing the picture item in the picture view returns to the story.
        If Item.Tag = "img" Then
            pbLarge_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub pbEnlarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEnlarge.Click
        pbSmall_Click(sender, e)
    End Sub

    Private Sub pbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbBack.Click
        ' pnlNEWS is visible only in the story view. Back there closes the story through the
        ' parent; in the picture view it returns to the story.
        If Me.pnlNEWS.Visible Then
            frmParent.closeStory()
        Else
            pbLarge_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Uses the thumbnail's own image, so the picture view shows whatever pbSmall holds now. The
    ''' story controls are hidden, and pbLarge_Click shows them again.
    ''' </summary>
    Private Sub pbSmall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSmall.Click
        sliderList1.ShowIndicator = True
        drawCaption(Me.lblTitle.Text, imgcaption, Me.pbSmall.Image)
        Me.pnlNEWS.Visible = False
        Me.pbNext.Visible = False
        Me.pbPrev.Visible = False
        Me.pbOpenInBrowser.Visible = False
        Me.pbDislargeText.Visible = False
        Me.pbEnlargeText.Visible = False
    End Sub

    ''' <summary>
    ''' Has no Handles clause. It is reached only from back, the back key and focusing the picture
    ''' item, and it ignores its arguments.
    ''' </summary>
    Private Sub pbLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sliderList1.ShowIndicator = False
        redrawStoryAndSub()
        Me.pnlNEWS.Visible = True
        Me.pbNext.Visible = True
        Me.pbPrev.Visible = True
        Me.pbOpenInBrowser.Visible = True
        Me.pbDislargeText.Visible = True
        Me.pbEnlargeText.Visible = True
    End Sub

    ''' <summary>
    ''' Key presses reuse the click handlers with Nothing arguments, since those handlers do not
    ''' read them. Up opens the picture view, and Down makes the text smaller.
    ''' </summary>
    Private Sub frmNewsItem_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Left Then
            pbPrev_Click(Nothing, Nothing)

        ElseIf e.KeyCode = Keys.Right Then
            pbNext_Click(Nothing, Nothing)

        ElseIf e.KeyCode = Keys.Up Then
            'zoom in
            pbEnlarge_Click(Nothing, Nothing)

        ElseIf e.KeyCode = Keys.Down Then
            'zoom out
            pbDislargeText_Click(Nothing, Nothing)

        ElseIf e.KeyCode = Keys.Back Then
            pbBack_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub pbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbNext.Click
        frmParent.nextStory()
    End Sub

    Private Sub pbPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPrev.Click
        frmParent.prevStory()
    End Sub

    Private Sub pbDislargeText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbDislargeText.Click
        ' Font size is kept between 8 and 16. At 8 this press does nothing; otherwise the size
        ' drops by one, the story is redrawn in the new size, and the setting is saved at once.
        If settingsFile.fontSize > 8 Then
            settingsFile.fontSize -= 1
            Me.sliderList1.Font = New Font(Me.sliderList1.Font.Name, settingsFile.fontSize, FontStyle.Regular)
            redrawStoryAndSub()
            settingsFile.saveSettings()
        End If
    End Sub

    Private Sub pbEnlargeText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEnlargeText.Click
        ' The upper limit is 16. At 15 a press gives 16, and any further presses do nothing.
        If settingsFile.fontSize < 16 Then
            settingsFile.fontSize += 1
            Me.sliderList1.Font = New Font(Me.sliderList1.Font.Name, settingsFile.fontSize, FontStyle.Regular)
            redrawStoryAndSub()
            settingsFile.saveSettings()
        End If
    End Sub

    Private Sub pbOpenInBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbOpenInBrowser.Click
        ' The question is passed as the caption, and the message text is empty.
        Dim retAns As Int32 = MessageBox.Show("", "Open link in Browser?", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
        If retAns = DialogResult.Yes Then
            ' The story's link is handed to the xdg-open command, which opens it in the default
            ' browser.
            Process.Start("xdg-open", storyURL)
        End If
    End Sub

    ''' <summary>
    ''' Each button swaps to its pressed image on MouseDown and back to its normal image on MouseUp.
    ''' The swipe handler also calls these to show which way it went.
    ''' </summary>
    Private Sub pbPrev_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPrev.MouseDown
        Me.pbPrev.Image = My.Resources.controls_prv_press
    End Sub

    Private Sub pbPrev_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPrev.MouseUp
        Me.pbPrev.Image = My.Resources.controls_prv
    End Sub

    Private Sub pbBack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBack.MouseDown
        Me.pbBack.Image = My.Resources.controls_back_press
    End Sub

    Private Sub pbBack_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBack.MouseUp
        Me.pbBack.Image = My.Resources.controls_back
    End Sub

    Private Sub pbNext_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbNext.MouseDown
        Me.pbNext.Image = My.Resources.controls_nxt_press
    End Sub

    Private Sub pbNext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbNext.MouseUp
        Me.pbNext.Image = My.Resources.controls_nxt
    End Sub

    Private Sub pbEnlarge_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbEnlarge.MouseDown
        Me.pbEnlarge.Image = My.Resources.controls_plus_press
    End Sub

    Private Sub pbEnlarge_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbEnlarge.MouseUp
        Me.pbEnlarge.Image = My.Resources.controls_plus
    End Sub

    Private Sub pbDislargeText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbDislargeText.MouseDown
        Me.pbDislargeText.Image = My.Resources.controls_fontminus_press
    End Sub

    Private Sub pbDislargeText_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbDislargeText.MouseUp
        Me.pbDislargeText.Image = My.Resources.controls_fontminus
    End Sub

    Private Sub pbEnlargeText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbEnlargeText.MouseDown
        Me.pbEnlargeText.Image = My.Resources.controls_fontplus_press
    End Sub

    Private Sub pbEnlargeText_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbEnlargeText.MouseUp
        Me.pbEnlargeText.Image = My.Resources.controls_fontplus
    End Sub

    Private Sub pbOpenInBrowser_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbOpenInBrowser.MouseDown
        Me.pbOpenInBrowser.Image = My.Resources.controls_web_press
    End Sub

    Private Sub pbOpenInBrowser_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbOpenInBrowser.MouseUp
        Me.pbOpenInBrowser.Image = My.Resources.controls_web
    End Sub
#End Region

#Region "Gestures"
    ''' <summary>
    ''' Pressing on the form or on the list records where a possible swipe starts.
    ''' </summary>
    Private Sub frmNewsItem_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, sliderList1.MouseDown
        gesture = True
        mseX = e.X
        mseY = e.Y
    End Sub

    Private Sub frmNewsItem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, sliderList1.MouseUp
        If gesture Then
            Dim posChg As Boolean = True
            ' A move to the right means previous. A move to the left, or no horizontal move at
            ' all, means next.
            If e.X - mseX > 0 Then      'swipe from left to right 
                posChg = False
            End If

            Dim deltaX As Int32 = Math.Abs(e.X - mseX)
            Dim deltaY As Int32 = Math.Abs(e.Y - mseY)

            ' With thresholds of 60 and 48, a move from x = 200 to x = 100 that drifts 10
            ' vertically gives a deltaX of 100, which is more than 60, so the next story loads. A
            ' drift of 50 would cancel the swipe.
            If deltaX > deltaXMin And deltaY < deltaYMin Then
                If posChg Then
                    pbNext_MouseDown(Nothing, Nothing)
                    ' Update repaints the pressed button before the parent loads the next story,
                    ' which may wait on the network.
                    Me.Update()
                    frmParent.nextStory()
                    pbNext_MouseUp(Nothing, Nothing)
                Else
                    pbPrev_MouseDown(Nothing, Nothing)
                    Me.Update()
                    frmParent.prevStory()
                    pbPrev_MouseUp(Nothing, Nothing)
                End If
            End If

            ' The flag is cleared whether or not the move counted as a swipe, so the next MouseUp
            ' needs a new MouseDown.
            gesture = False
        End If
    End Sub

#End Region

End Class
