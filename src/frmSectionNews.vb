' Shows one news section's headlines in a SliderList and opens the chosen story in a separate
' news-item form. loadNews waits until the main form has this section's DataTable, and loadSlider
' turns every row into a HeadlineCheckItem kept in holder. loadNextStoryList then shows one page
' of holder, with page buttons added at either end. Focusing an item either turns the page or
' opens the story, and nextStory/prevStory walk across items and page boundaries. holder,
' pagePointer, curstory and curItem are shared by all of these, and horizontal swipes reuse the
' header buttons' handlers to switch sections.
Imports ARBOControls.PPC.SliderList

Public Class frmSectionNews

    Dim frmM As frmSplash

    Dim story As frmNewsItem

    ''' <summary>
    ''' Index into sliderList1.Items for the current page, so it counts the "&lt;&lt; Page" button
    ''' when one is shown.
    ''' </summary>
    Dim curstory As Integer = 0
    Dim curDT As DataTable
    Public curItem As HeadlineCheckItem

    ''' <summary>
    ''' True while a story is open; swipe detection is ignored then.
    ''' </summary>
    Dim instory As Boolean = False

    ''' <summary>
    ''' Every item of the section; pagePointer is the zero-based page now displayed.
    ''' </summary>
    Dim holder As New List(Of HeadlineCheckItem)
    Dim pagePointer As Integer = 0

    Dim gesture As Boolean = False
    Dim mseX As Integer = -1
    Dim mseY As Integer = -1
    ''' <summary>
    ''' Swipe thresholds are set by field initializers, which run before the constructor body, and
    ''' they are not recomputed when the form is resized.
    ''' </summary>
    Dim deltaXMin As Integer = CInt(Me.Width * 0.25)
    Dim deltaYMin As Integer = CInt(Me.Height * 0.15)

    Public Sub New(ByRef mainform As frmSplash)
        InitializeComponent()
        Me.sliderList1.IndicatorBitmap = My.Resources.sliderBar
        Me.sliderList1.ShowIndicator = True
        frmM = mainform
        loadCommandsImages()
        Me.Icon = My.Resources.icon
    End Sub

    ' Load the images of the command buttons and the header
    Private Sub loadCommandsImages()
        Me.pbBack.Image = My.Resources.controls_back
        Me.pbNext.Image = My.Resources.controls_nxt
        Me.pbPrev.Image = My.Resources.controls_prv
        ' On Sundays a different header image is used.
        If Today.DayOfWeek = DayOfWeek.Sunday Then
            pbHeader.Image = My.Resources.sunheader
        Else
            pbHeader.Image = My.Resources.header
        End If
    End Sub

#Region "Load List"
    ''' <summary>
    ''' Maps the section value to its title; a value not listed leaves the previous title in place.
    ''' "&amp;&amp;" shows as a single ampersand in a WinForms label.
    ''' </summary>
    Private Sub loadSectionTitle(ByVal id As settingsFile.section)
        If id = settingsFile.section.TopStories Then
            Me.lblSectionTitle.Text = "top stories"
        ElseIf id = settingsFile.section.World Then
            Me.lblSectionTitle.Text = "world"
        ElseIf id = settingsFile.section.Singapore Then
            Me.lblSectionTitle.Text = "singapore"
        ElseIf id = settingsFile.section.Asia Then
            Me.lblSectionTitle.Text = "asia"
        ElseIf id = settingsFile.section.SEAsia Then
            Me.lblSectionTitle.Text = "south east asia"
        ElseIf id = settingsFile.section.Money Then
            Me.lblSectionTitle.Text = "money"
        ElseIf id = settingsFile.section.Sports Then
            Me.lblSectionTitle.Text = "sports"
        ElseIf id = settingsFile.section.ScienceTechnology Then
            Me.lblSectionTitle.Text = "science && technology"
        ElseIf id = settingsFile.section.Lifestyle Then
            Me.lblSectionTitle.Text = "lifestyle"
        End If
    End Sub

    ''' <summary>
    ''' Column 0 of each row is the headline, column 1 the story URL and column 3 an optional extra
    ''' line. holder is rebuilt from scratch and page 0 is then shown.
    ''' </summary>
    Private Sub loadSlider(ByRef dt As DataTable, ByVal id As Integer)
        loadSectionTitle(CType(id, settingsFile.section))

        curDT = dt
        Dim flip As Boolean = True
        holder.Clear()
        For Each dr As DataRow In dt.Rows
            Dim itm As New HeadlineCheckItem(sliderList1)
            itm.IconChecked = Nothing
            itm.IconUnchecked = Nothing
            itm.Checked = False
            Dim url As String = CStr(dr.Item(1))
            ' The thumbnail path is the last URL segment with ".html" changed to ".jpg" and
            ' "STIStory_" removed. For example, ".../STIStory_123.html" gives cachePath &
            ' "c\s123.jpg".
            If settingsFile.showImages Then itm.Thumbnail = CType(getSectionImage(settingsFile.cachePath & "c\s" & url.Substring(url.LastIndexOf("/") + 1).Replace(".html", ".jpg").Replace("STIStory_", "")), Bitmap)

            If flip Then
                itm.TextColor = Color.White
                flip = False
            Else
                itm.TextColor = Color.WhiteSmoke
                flip = True
            End If
            itm.Font = sliderList1.Font

            ' Articles already read are greyed; the others take the list's fore colour.
            If settingsFile.isReadArticle(url) Then
                itm.TextColor = Color.Gray
            Else
                itm.TextColor = sliderList1.ForeColor
            End If

            itm.Text = CStr(dr.Item(0))
            itm.HeadlineFont = New Font(System.Drawing.FontFamily.GenericSansSerif, 5, FontStyle.Bold)
            itm.HeadlineColor = Color.Gray

            ' CStr throws if column 3 is missing or DBNull, so such rows simply get no headline
            ' text.
            Try
                itm.HeadlineText = CStr(dr.Item(3))
            Catch ex As Exception
            End Try
            itm.Tag = url
            itm.Height = 105
            holder.Add(itm)
        Next

        loadNextStoryList(0)
    End Sub

    ''' <summary>
    ''' Example with perPage 10 and 25 items: page 2 gives start 20 and endpos 29, clamped to 24. It
    ''' shows a back button and no forward button. If pageNo is past the end, the list is left empty
    ''' and pagePointer is unchanged.
    ''' </summary>
    Private Sub loadNextStoryList(ByVal pageNo As Integer)
        sliderList1.Clear()
        GC.Collect()
        sliderList1.BeginUpdate()
        If (pageNo * settingsFile.perPage) < holder.Count Then

            Dim start As Integer = pageNo * settingsFile.perPage
            Dim endpos As Integer = start + settingsFile.perPage - 1
            If endpos > holder.Count - 1 Then endpos = holder.Count - 1

            ' Item order is: optional back button at index 0, then the stories, then an optional
            ' forward button last. nextStory and prevStory depend on this layout.
            If pageNo <> 0 Then
                sliderList1.AddItem(getMoreButton(True, pageNo))
            End If

            For i As Integer = start To endpos
                sliderList1.AddItem(holder.Item(i))
            Next

            If endpos <> holder.Count - 1 Then
                sliderList1.AddItem(getMoreButton(False, pageNo))
            End If

            pagePointer = pageNo
        End If
        sliderList1.EndUpdate()

    End Sub

    ''' <summary>
    ''' page is the zero-based current page, while the labels are one-based. On page 1 the buttons
    ''' read "&lt;&lt; Page 1" and "Page 3 &gt;&gt;". The "+" and "-" tags set these buttons apart
    ''' from story URLs.
    ''' </summary>
    Private Function getMoreButton(ByVal less As Boolean, ByVal page As Integer) As HeadlineCheckItem
        Dim itm As New HeadlineCheckItem(sliderList1)
        itm.IconChecked = Nothing
        itm.IconUnchecked = Nothing
        itm.Checked = False
        itm.Font = sliderList1.Font
        itm.TextColor = Color.White

        If Not less Then
            itm.Alignment = StringAlignment.Far
            itm.Text = "Page " & page + 2 & " >>"
            itm.Tag = "+"
        Else
            itm.Alignment = StringAlignment.Near
            itm.Text = "<< Page " & page
            itm.Tag = "-"
        End If

        itm.Height = 100


        Return itm
    End Function
#End Region

    ''' <summary>
    ''' Returns a 90-pixel-high thumbnail from the cached file, or from the nothumb resource if the
    ''' file is absent; callers cast the result to Bitmap.
    ''' </summary>
    Private Function getSectionImage(ByRef fn As String) As Object
        If System.IO.File.Exists(fn) Then
            Using fs As System.IO.FileStream = System.IO.File.OpenRead(fn)
                Dim newImage As System.Drawing.Image = New System.Drawing.Bitmap(fs)
                Dim sz As New System.Drawing.Size(90, 90)
                Return imgResize(newImage, sz)
            End Using
        Else
            Dim newImage As System.Drawing.Image = My.Resources.nothumb
            Dim sz As New System.Drawing.Size(90, 90)
            Return imgResize(newImage, sz)
        End If
    End Function

    ''' <summary>
    ''' The canvas keeps the requested size, but the drawn width is recomputed from the height to
    ''' keep the aspect ratio. Example: a 180x120 image into 90x90 is drawn 135x90 at the top-left,
    ''' so it is cropped at 90. A narrower image leaves the right side blank.
    ''' </summary>
    Public Shared Function imgResize(ByRef image As System.Drawing.Image, ByVal size As System.Drawing.Size) As System.Drawing.Image
        Dim resized As System.Drawing.Image = New System.Drawing.Bitmap(size.Width, size.Height)
        size.Width = CInt((size.Height / image.Height) * image.Width)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(resized)
            g.DrawImage(image, New System.Drawing.Rectangle(0, 0, size.Width, size.Height), New System.Drawing.Rectangle(0, 0, image.Width, image.Height), System.Drawing.GraphicsUnit.Pixel)

            ' The image passed in is disposed here and must not be used by the caller afterwards.
            image.Dispose()
        End Using
        Return resized
    End Function

    ''' <summary>
    ''' Spins until the main form has filled rssDTs(section), blocking the calling thread; the same
    ''' number serves as array index and as section value.
    ''' </summary>
    Public Sub loadNews(ByVal section As Integer)
        Do
        Loop While frmM.rssDTs(section) Is Nothing
        transferSync()
        loadSlider(frmM.rssDTs(section), section)
    End Sub

    ''' <summary>
    ''' Takes over the shared sync indicator: it copies the current image, then registers this
    ''' form's pbSync so later updates land here. The indicator is hidden when syncState equals 1.
    ''' </summary>
    Private Sub transferSync()
        Me.pbSync.Image = settingsFile.pbsyncState.Image
        settingsFile.pbsyncState = Me.pbSync
        If settingsFile.syncState = 1 Then Me.pbSync.Visible = False
    End Sub

    Private Sub sliderList1_OnItemFocused(ByVal Item As ARBOControls.PPC.SliderList.IItem) Handles sliderList1.OnItemFocused
        Me.lblLoad.Visible = True
        ' Remembering the position lets nextStory and prevStory continue from the focused item.
        curstory = sliderList1.Items.IndexOf(Item)
        Dim browsedItm As HeadlineCheckItem = CType(sliderList1.Items.Item(curstory), HeadlineCheckItem)
        curItem = browsedItm

        Dim oldColor As Color = browsedItm.TextColor
        ' The item turns red and the list is disabled; Refresh repaints before the page load or
        ' story open begins.
        sliderList1.BeginUpdate()
        browsedItm.TextColor = Color.Red
        sliderList1.EndUpdate()

        Me.sliderList1.Enabled = False
        Me.Refresh()

        If browsedItm.Tag = "+" Or browsedItm.Tag = "-" Then
            If browsedItm.Tag = "+" Then
                loadNextStoryList(pagePointer + 1)
            Else
                loadNextStoryList(pagePointer - 1)
            End If
        Else
            openStory(CStr(Item.Tag))
        End If

        Me.lblLoad.Visible = False
        Me.sliderList1.Enabled = True

    End Sub

    ''' <summary>
    ''' The story form is created on first use and reused afterwards.
    ''' </summary>
    Public Sub openStory(ByVal url As String)
        instory = True
        If story Is Nothing Then story = New frmNewsItem(frmM.ST, Me)
        story.loadStory(url)
    End Sub

    Private Function shortURL(ByVal str As String) As String
        Return str.Substring(str.LastIndexOf("/") + 1).Replace(".html", "").Replace("STIStory_", "")
    End Function

    ''' <summary>
    ''' Shows this list again and hides the story form if it exists.
    ''' </summary>
    Public Sub closeStory()
        instory = False
        Me.Show()
        If Not story Is Nothing Then story.Hide()
    End Sub

    ''' <summary>
    ''' If the next item is the "Page &gt;&gt;" button, the next page is loaded and curstory jumps
    ''' to 1, because index 0 there is the "&lt;&lt; Page" button. Example: with perPage 10,
    ''' stepping past index 10 on page 0 lands on the first story of page 1. Past the last item the
    ''' story is closed.
    ''' </summary>
    Public Sub nextStory()
        If curstory + 1 <> sliderList1.Items.Count Then
            curstory = curstory + 1

            If sliderList1.Items.Item(curstory).Tag = "+" Then
                loadNextStoryList(pagePointer + 1)
                curstory = 1
            End If

            curItem = CType(sliderList1.Items.Item(curstory), HeadlineCheckItem)

            openStory(CStr(sliderList1.Items.Item(curstory).Tag))
        Else
            closeStory()
        End If
    End Sub

    ''' <summary>
    ''' If the previous item is the "&lt;&lt; Page" button, the previous page is loaded and curstory
    ''' becomes Count - 2. That is the last story, just before that page's forward button. Stepping
    ''' back from index 0 closes the story.
    ''' </summary>
    Public Sub prevStory()
        If curstory - 1 <> -1 Then
            curstory = curstory - 1

            If sliderList1.Items.Item(curstory).Tag = "-" Then
                loadNextStoryList(pagePointer - 1)
                curstory = sliderList1.Items.Count - 2
            End If

            curItem = CType(sliderList1.Items.Item(curstory), HeadlineCheckItem)
            openStory(CStr(sliderList1.Items.Item(curstory).Tag))
        Else
            closeStory()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds curItem's thumbnail with the same path rule as loadSlider; curItem must already
    ''' have been set by a focus or a next/previous step.
    ''' </summary>
    Public Sub reloadImage()
        If settingsFile.showImages Then
            curItem.Thumbnail = CType(getSectionImage(settingsFile.cachePath & "c\s" & curItem.Tag.ToString.Substring(curItem.Tag.ToString.LastIndexOf("/") + 1).Replace(".html", ".jpg").Replace("STIStory_", "")), Bitmap)
        End If
    End Sub

#Region "Header Buttons/Commands"

    Private Sub pbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbBack.Click
        frmM.helpClose()
    End Sub

    Private Sub pbPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbPrev.Click
        ' The wait cursor shows while the main form switches sections; Update repaints first.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.Update()
        frmM.displayPreviousSectionHeadlines()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub pbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbNext.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.Update()
        frmM.displayNextSectionHeadlines()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Button Images"

    ''' <summary>
    ''' Each button shows its pressed image between mouse down and mouse up.
    ''' </summary>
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

    Private Sub pbPrev_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPrev.MouseDown
        Me.pbPrev.Image = My.Resources.controls_prv_press
    End Sub

    Private Sub pbPrev_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPrev.MouseUp
        Me.pbPrev.Image = My.Resources.controls_prv
    End Sub
#End Region

    ' Track mouse down/up on the slider list to detect horizontal swipe gestures
    Private Sub sliderList1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sliderList1.MouseDown
        gesture = True
        mseX = e.X
        mseY = e.Y
    End Sub

    Private Sub sliderList1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sliderList1.MouseUp
        ' Right-to-left movement means the next section, left-to-right the previous one. Example:
        ' if deltaXMin were 60, a drag of 80 pixels across with little vertical movement counts as
        ' a swipe.
        If gesture And Not instory Then
            Dim nextStory As Boolean = True
            Dim deltaX As Integer
            Dim deltaY As Integer

            If (e.X - mseX) > 0 Then nextStory = False

            deltaX = (Math.Abs(e.X - mseX))
            deltaY = (Math.Abs(e.Y - mseY))

            If deltaX > deltaXMin And deltaY < deltaYMin Then
                If nextStory Then
                    ' Replays press, click and release so a swipe gives the same feedback as
                    ' tapping the button.
                    pbNext_MouseDown(Nothing, Nothing)
                    Me.Update()
                    pbNext_Click(Nothing, Nothing)
                    pbNext_MouseUp(Nothing, Nothing)
                Else
                    pbPrev_MouseDown(Nothing, Nothing)
                    Me.Update()
                    pbPrev_Click(Nothing, Nothing)
                    pbPrev_MouseUp(Nothing, Nothing)
                End If
            End If
        End If
        ' Cleared on every release, so only a fresh mouse down can start another swipe.
        gesture = False
    End Sub

End Class
