' Shows a section menu in one slider list and builds the About and Settings screens in a second
' slider (SliderList2), which is swapped in over the menu. The constructor sets the button images
' and links the form to the splash form; Load sizes the holder panel and puts a single menu item
' into sliderList1. When that item reports a chosen section, showSection passes the section ID to
' the splash form and hides this form. Settings rows read from and write to the shared
' settingsFile, saving after each change. Some checkbox handlers find other rows by their fixed
' position in SliderList2, so the order in which rows are created matters.
Imports ARBOControls.PPC.SliderList

Public Class frmSections
    ''' <summary>
    ''' Receives section selections in showSection. It is set in the constructor from the default
    ''' frmSplash instance, not from the constructor argument.
    ''' </summary>
    Dim frmM As frmSplash

#Region "sliderstuff"
    ' Menu slider
    Dim sliderMenu As ZenreLioItem
#End Region

    Sub New(ByVal frmMum As frmSplash)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' frmM must be set before any section can be shown, because showSection calls straight
        ' into it.
        frmM = My.Forms.frmSplash

        ' Add any initialization after the InitializeComponent() call.
        loadCommandsImages()
        'Sets the icon for the program
        Icon = My.Resources.icon
    End Sub

    ''' <summary>
    ''' Sets the normal (unpressed) images for the buttons. The MouseUp handlers at the end of the
    ''' file restore these same images, so a change here needs the matching MouseUp change.
    ''' </summary>
    Private Sub loadCommandsImages()
        'in order of left to right
        pbExit.Image = My.Resources.controls_off
        pbAbout.Image = My.Resources.controls_abt
        ' The header depends on the device's local date: on a Sunday it shows sunheader, on any
        ' other day the normal header.
        If (Today.DayOfWeek = DayOfWeek.Sunday) Then
            pbHeader.Image = My.Resources.sunheader
        Else
            pbHeader.Image = My.Resources.header
        End If
        pbSettings.Image = My.Resources.controls_settings
        pbBack.Image = My.Resources.controls_back
    End Sub

    Private Sub frmSections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The holder panel takes whatever height the header and the command bar leave. For
        ' example, a 320-pixel form with a 60-pixel header and a 40-pixel command bar gives a
        ' 220-pixel panel.
        Me.pnlHolder.Height = Me.Height - (pbHeader.Height + pnlCommands.Height)
        loadSlider()
    End Sub

#Region "New slider code"
    ''' <summary>
    ''' Rebuilds the menu from scratch: the list is cleared, then the one item is added between
    ''' BeginUpdate and EndUpdate so the list repaints once. reconstructMenu is given -1, the same
    ''' value the focus handler uses for "no section chosen".
    ''' </summary>
    Private Sub loadSlider()
        sliderList1.Clear()
        sliderList1.BeginUpdate()
        sliderMenu = New ZenreLioItemQVGA(sliderList1)
        sliderMenu.Picture = ZenreLioItem.reconstructMenu(-1)
        sliderList1.AddItem(sliderMenu)
        sliderList1.EndUpdate()
    End Sub
    ''' <summary>
    ''' Focus events arrive even when no new section has been chosen. The section value tells them
    ''' apart: only a value other than -1 leads to navigation.
    ''' </summary>
    Private Sub sliderList1_OnItemFocused(ByVal Item As ARBOControls.PPC.SliderList.IItem) Handles sliderList1.OnItemFocused
        ' The item selected is automatically focused
        ' By clicking the text or the image of the item
        Dim tmpSlider As ZenreLioItem = CType(Item, ZenreLioItem)

        'if clicked on a different system in the slider
        If (tmpSlider.section <> -1) Then
            'call the forms var.. effect on home button.
            sliderList1.Invalidate()
            ' The slider is invalidated and the form updated before switching, so any pending
            ' repaint is drawn before showSection hides the form.
            Me.Update()
            showSection(tmpSlider.section)
            ' After navigating, the menu picture is rebuilt and section goes back to -1. A later
            ' focus event without a new choice then fails the check above and does nothing.
            tmpSlider.Picture = ZenreLioItem.reconstructMenu(-1)
            tmpSlider.section = -1
            sliderList1.Invalidate()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' One sync indicator image is shared across forms through settingsFile.pbsyncState. The image
    ''' is copied from whichever picture box was registered before, and then this form's pbSync
    ''' becomes the registered box that later updates go to.
    ''' </summary>
    Public Sub transferSync()
        If (Not settingsFile.pbsyncState Is Nothing) Then pbSync.Image = settingsFile.pbsyncState.Image
        settingsFile.pbsyncState = pbSync

        ' When syncState is 1, the indicator is hidden on this form. For any other value its
        ' visibility is left as it is.
        If settingsFile.syncState = 1 Then
            pbSync.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The section ID goes to the splash form before this form hides, so the headlines view is
    ''' filled in before control leaves. clickedItem is then reset to -1 for the next visit.
    ''' </summary>
    Private Sub showSection(ByVal sectionID As Integer)
        frmM.displaySectionHeadlines(sectionID)
        Me.Hide()
        Me.Update()
        'reset sectionslist
        sliderMenu.clickedItem = -1

    End Sub

#Region "Controls"

    ''' <summary>
    ''' The form hides and repaints first, so it is already gone from the screen while callCleaner
    ''' runs. Only then does the application exit.
    ''' </summary>
    Private Sub pbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbExit.Click
        Me.Hide()
        Me.Update()
        settingsFile.callCleaner()
        Application.Exit()
    End Sub

#Region "About page"
    ''' <summary>
    ''' Switches the command bar to show only Back, hides the menu slider and fills SliderList2 with
    ''' the About text. The rows are added in display order between BeginUpdate and EndUpdate.
    ''' </summary>
    Private Sub pbAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAbout.Click
        'In order of child show on
        pbAbout.Visible = False
        pbExit.Visible = False
        pbBack.Visible = True
        pbSettings.Visible = False

        ' Hide the list and show the config slider
        sliderList1.Visible = False

        ' Clear the slider and add our screen items
        SliderList2.Clear()

        ' everything in SliderList2 should be added as a group of items between
        ' BeginUpdate and EndUpdate
        ' this will disable the repainting of the slider 

        SliderList2.BeginUpdate()

        createAboutLine(SliderList2, True, "TelteNia Mobile (unofficial)")
        createAboutLine(SliderList2, True, "Version")
        createAboutLine(SliderList2, False, My.Resources.version & vbCrLf)

        ' The marketplace resource must be exactly the string "true" (the comparison is
        ' case-sensitive) for the extra line to appear. Any other value leaves it out.
        If (My.Resources.marketplace = "true") Then
            createAboutLine(SliderList2, False, "from windows marketplace" & vbCrLf)
        End If

        ' The leading line break before each heading leaves a blank gap between groups of rows.
        createAboutLine(SliderList2, True, vbCrLf & "Developed & Published by")
        createAboutLine(SliderList2, False, "ZenreLio!" & vbCrLf & "(visit us at zenrelio.example)" & vbCrLf)

        createAboutLine(SliderList2, True, vbCrLf & "Support email")
        createAboutLine(SliderList2, False, "contact@zenrelio.example" & vbCrLf)

        createAboutLine(SliderList2, True, vbCrLf & "About")
        createAboutLine(SliderList2, False, "The TelteNia is one of the region's oldest English-language daily newspapers. It is the flagship publication of the publicly-listed Singapore Press Holdings group." & vbCrLf & vbCrLf & "First published on July 15, 1845, The TelteNia is the most widely read newspaper in Singapore. The Sunday Times, which is produced by the same team of journalists, has a circulation of nearly 400,000 and a readership of 1.23 million." & vbCrLf & vbCrLf & "The TelteNia strives to be an authoritative provider of news and views, with special focus on Singapore and the Asian region. It has nine bureaus in Asia and a worldwide network of other contributors." & vbCrLf & vbCrLf & "Newsline Tel: (65) 1-800-828-2828" & vbCrLf)

        createAboutLine(SliderList2, True, vbCrLf & "Disclaimer")
        createAboutLine(SliderList2, False, "This is NOT an offical app from the nice people of SPH. As such, they are not to be blamed for issues with regards to the quality of this app. This 'Browser-Applet' is made in accordance and with compliance to the Terms & Conditions as stated on STI's website. Please note that this program is nothing but a browser that conforms specifically for reading teltenia content (due mainly to the fact that TelteNia pages are incabable of loading properly on windows mobile devices)." & vbCrLf & vbCrLf & "If at any time Teltenia chooses to non permit 3rd party applets from accessing their sites, this service would be discontinued or replaced with news from other vendors instead." & vbCrLf & vbCrLf & "All Straits Time Interactive(STI) Content belongs to STI or its licensors. STI or its licensors own all intellectual property rights (including copyright and database rights) in the STI Content and any selection or arrangement of the STI Content." & vbCrLf)

        createAboutLine(SliderList2, True, vbCrLf & "Thanks")
        createAboutLine(SliderList2, False, "i wish to thank the following people, in no particular order")

        createAboutLine(SliderList2, False, "• Dev_Alpha from XDA for working on the wonderful sliderlist control;" & vbCrLf & "• vbporter of XDA for coverting it to vb;" & vbCrLf & "• Alex Tan from Microsoft Singapore for his support to local devs;" & vbCrLf & "• Sam and Jordan for kinda mooting this idea and proving further thought provoking insights; " & vbCrLf & "• my sis, for letting me wrangle out the ST App on the iphone;" & vbCrLf & "• my friends who helped test it out. " & vbCrLf & "• Mobinauts forumers, esp fellow developers & beta testers and commenters 'CloudyDevs', 'Neato', 'phone42', 'Tranquil', 'peter lim', 'tester9', 'mark lee', 'rook', 'striker', 'reedy', 'techie88' for your inputs, bug discoveries and motivation!" & vbCrLf & "• Special thanks to 'userqx' and  'qwerty42' for helping me debug the omnia version of this app" & vbCrLf & "• Donors, who helped fund the development of this app, making it possible to be free (and were humble enough to ask not to be named.)!")

        createAboutLine(SliderList2, True, vbCrLf & "Other Local Apps you SHOULD try! (in order of authorname)")

        createAboutLine(SliderList2, False, "sgFreeParkingLot by 'Ben Carter' " & vbCrLf & "Available via Mobinauts")
        createAboutLine(SliderList2, False, "SBS Bus Time by 'Ben Carter' " & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "SPools Mobile by 'ZenreLio'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "Weather@SG by 'CloudyDevs'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "CarLocator by 'CloudyDevs'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "WakeMe by 'CloudyDevs'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "Stomp App by 'Neato'" & vbCrLf & "Available via Mobinauts")
        createAboutLine(SliderList2, False, "BusGuide  by 'Neato'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "Flimscope by 'dev4sg'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "RoadMate by 'dev4sg'" & vbCrLf & "Available from MarketPlace")
        createAboutLine(SliderList2, False, "Show Traffic Singapore by 'Tester9' " & vbCrLf & "Available via Mobinauts")

        SliderList2.EndUpdate()
        SliderList2.Visible = True

    End Sub
    ''' <summary>
    ''' Adds one white, centred text row. A heading (head True) is bold 10 pt; body text (head
    ''' False) is regular 8 pt. The slider is passed ByRef but never reassigned.
    ''' </summary>
    Private Sub createAboutLine(ByRef slider As SliderList, ByVal head As Boolean, ByVal msg As String)
        Dim tmpLine As TextItem = New TextItem(slider)
        tmpLine.TextColor = Color.White
        If (head) Then
            tmpLine.Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold)
        Else
            tmpLine.Font = New Font(FontFamily.GenericSansSerif, 8, FontStyle.Regular)
        End If
        tmpLine.Alignment = StringAlignment.Center
        tmpLine.Text = msg
        slider.AddItem(tmpLine)
    End Sub
#End Region

#Region "Settings Page"
    ''' <summary>
    ''' Builds the Settings screen in SliderList2 in the same way as the About screen. When
    ''' syncState is 0, only the "currently syncing..." line is shown and none of the options
    ''' appear.
    ''' </summary>
    Private Sub pbSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSettings.Click
        'In order of child show on
        pbAbout.Visible = False
        pbExit.Visible = False
        pbBack.Visible = True
        pbSettings.Visible = False

        ' Show the config elements

        ' Hide the list and show the config slider
        sliderList1.Visible = False

        ' Clear the slider and add our screen items
        SliderList2.Clear()
        ' everything in SliderList2 should be added as a group of items between
        ' BeginUpdate and EndUpdate
        ' this will disable the repainting of the slider 
        SliderList2.BeginUpdate()

        If (settingsFile.syncState <> 0) Then
            ' Keep these three rows first and in this order. The checkbox handler reaches them as
            ' Items 0, 1 and 2, so their positions must match their tags 0, 1 and 2.
            createCheckboxItem(My.Resources.config_syncall, "Offline Sync", settingsFile.syncAll, SliderList2, 0)
            createCheckboxItem(My.Resources.config_showimage, "Show Images", settingsFile.showImages, SliderList2, 1)
            createCheckboxItem(My.Resources.config_syncimage, "Sync Images", settingsFile.syncImages, SliderList2, 2)

            'test if the user has a storage card if they want to sue it!
            If (settingsFile.testStorage) Then
                ' This row is added only when testStorage returns True, so Clear Cache ends up at
                ' position 3 or 4 depending on the card. The tag 3 handler reads Items(3) and
                ' relies on this row being there when it fires.
                createCheckboxItem(My.Resources.config_syncimage, "Cache to Storage Card (slower)", settingsFile.storage, SliderList2, 3)
            End If
            createCheckboxItem(My.Resources.config_clearcache, "Clear Cache", False, SliderList2, 4)

            createTextItem("Last RSS Sync:", True, SliderList2)
            createTextItem(settingsFile.parseDATETIME(settingsFile.lastSync), False, SliderList2)
            ' Full-sync details appear only when syncAll is on and syncStart is earlier than
            ' syncEnd. For example, a start at 10:00:00 and an end at 10:12:30 shows "12m 30s".
            ' Minutes is only the minutes part of the TimeSpan, so a sync of 1h 5m 20s shows as
            ' "5m 20s".
            If (settingsFile.syncAll And settingsFile.syncStart < settingsFile.syncEnd) Then
                createTextItem("Last Full Sync:", True, SliderList2)
                createTextItem(settingsFile.parseDATETIME(settingsFile.syncEnd), False, SliderList2)

                createTextItem("Last Sync Duration:", True, SliderList2)
                createTextItem((settingsFile.syncEnd.Subtract(settingsFile.syncStart)).Minutes & "m " & (settingsFile.syncEnd.Subtract(settingsFile.syncStart)).Seconds & "s", False, SliderList2)
            End If

            ' Offers 10, 25 and 50 stories per page. The option equal to settingsFile.perPage
            ' starts checked; if perPage matches none of them, no option starts checked.
            createRadioGroup(SliderList2, createRadioItem(10, SliderList2), createRadioItem(25, SliderList2), createRadioItem(50, SliderList2))
        Else
            createTextItem("currently syncing...", False, SliderList2)
        End If
        SliderList2.EndUpdate()
        SliderList2.Visible = True
    End Sub

    ''' <summary>
    ''' The integer is converted to the Text string ("10", "25" or "50") and also stored in Tag,
    ''' which radioItem_OnItemChecked writes to perPage. Every radio item gets its own handler
    ''' attachment.
    ''' </summary>
    Private Function createRadioItem(ByVal refNumber As Integer, ByRef SL As SliderList) As RadioItem
        Dim radio As RadioItem = New RadioItem(SL)
        radio.Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Regular)
        radio.Text = refNumber
        radio.TextColor = Color.White
        radio.Tag = refNumber
        radio.IconChecked = My.Resources.RadioOn
        radio.IconUnchecked = My.Resources.RadioOff
        If (refNumber = settingsFile.perPage) Then radio.Checked = True
        radio.Height = 90
        AddHandler radio.OnItemChecked, AddressOf radioItem_OnItemChecked
        Return radio
    End Function

    ''' <summary>
    ''' The group row is added to the slider before its sub-items, then the three radios are
    ''' attached to it in the order they were passed in.
    ''' </summary>
    Private Sub createRadioGroup(ByRef SL As SliderList, ByRef rad1 As RadioItem, ByRef rad2 As RadioItem, ByRef rad3 As RadioItem)
        Dim group As RadioGroupItem = New RadioGroupItem(SL, SL.Items)
        group.Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Regular)
        group.TextColor = Color.White
        group.Text = "Stories per page:"
        SL.AddItem(group)

        ' AddSubItem sorts the added item in a descending order (top to down),
        ' that's why we have "down to top" adding order.
        group.AddSubItem(rad1)
        group.AddSubItem(rad2)
        group.AddSubItem(rad3)
    End Sub

    ''' <summary>
    ''' The value i becomes the row's Tag, and checkBoxItem_OnItemChecked uses it to choose the
    ''' setting. Tag 4 (Clear Cache) gets its own pair of icons; all other tags share the normal
    ''' on/off icons.
    ''' </summary>
    Private Sub createCheckboxItem(ByRef thumbnail As Image, ByVal title As String, ByVal booleanVal As Boolean, ByRef SL As SliderList, ByVal i As Integer)
        Dim tmpHead As HeadlineCheckItem = New HeadlineCheckItem(SL)
        If (i = 4) Then
            tmpHead.IconChecked = My.Resources.control_clear_on
            tmpHead.IconUnchecked = My.Resources.control_clear_off
        Else
            tmpHead.IconChecked = My.Resources.control_on
            tmpHead.IconUnchecked = My.Resources.control_off
        End If
        tmpHead.Thumbnail = CType(thumbnail, Bitmap)

        tmpHead.TextColor = Color.White
        tmpHead.Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Regular)
        tmpHead.Text = title
        tmpHead.Tag = i
        tmpHead.Height = 90
        tmpHead.Checked = booleanVal
        AddHandler tmpHead.OnItemChecked, AddressOf checkBoxItem_OnItemChecked

        SL.AddItem(tmpHead)
    End Sub

    ''' <summary>
    ''' Adds a 90-pixel white text row. When booleanVal is True it is a bold 11 pt label; otherwise
    ''' it is a regular 10 pt value.
    ''' </summary>
    Private Sub createTextItem(ByVal title As String, ByVal booleanVal As Boolean, ByRef SL As SliderList)
        Dim tmpHead As TextItem = New TextItem(SL)

        tmpHead.TextColor = Color.White
        If (booleanVal) Then
            tmpHead.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
        Else
            tmpHead.Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular)
        End If
        tmpHead.Text = title
        tmpHead.Height = 90

        SL.AddItem(tmpHead)
    End Sub
#End Region

    ''' <summary>
    ''' Restores the menu and command buttons and empties SliderList2, so the next About or Settings
    ''' visit rebuilds its rows from scratch.
    ''' </summary>
    Private Sub pbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbBack.Click
        'In order of child show on
        sliderList1.Visible = True
        SliderList2.Visible = False
        SliderList2.Clear()

        pbBack.Visible = False
        pbAbout.Visible = True
        pbExit.Visible = True
        pbSettings.Visible = True

    End Sub

#End Region

#Region "On Item Event handling"

    ''' <summary>
    ''' Each branch updates settingsFile and saves it. Dependent rows are found by position in
    ''' SliderList2, in the order pbSettings_Click created them.
    ''' </summary>
    Private Sub checkBoxItem_OnItemChecked(ByVal _Item As ARBOControls.PPC.SliderList.IItem, ByVal Checked As Boolean)
        Dim item As HeadlineCheckItem = CType(_Item, HeadlineCheckItem)

        ' Determine which item is checked or unchecked by its tag

        If (item.Tag = 0) Then ' Sync all
            ' Turning Offline Sync off also turns Sync Images off and unchecks the row at position
            ' 2, so syncImages is never left on while syncAll is off.
            settingsFile.syncAll = Checked
            If (settingsFile.syncAll = False) Then
                settingsFile.syncImages = False
                SliderList2.BeginUpdate()
                Dim tmpHead As HeadlineCheckItem = CType(SliderList2.Items.Item(2), HeadlineCheckItem)
                tmpHead.Checked = False
                SliderList2.EndUpdate()
            End If
            settingsFile.saveSettings()
            If (Checked = True) Then MessageBox.Show("Sync Will take place on next launch of application!")

        ElseIf (item.Tag = 1) Then
            ' Turning Show Images off clears Sync Images in the same way, because image syncing
            ' depends on images being shown.
            settingsFile.showImages = Checked
            If (settingsFile.showImages = False) Then
                settingsFile.syncImages = False
                SliderList2.BeginUpdate()
                Dim tmpHead As HeadlineCheckItem = CType(SliderList2.Items.Item(2), HeadlineCheckItem)
                tmpHead.Checked = False
                SliderList2.EndUpdate()
            End If
            settingsFile.saveSettings()

        ElseIf (item.Tag = 2) Then
            ' This is the reverse rule: turning Sync Images on forces Offline Sync and Show Images
            ' on, ticking the rows at positions 0 and 1 and setting both flags.
            settingsFile.syncImages = Checked
            If (settingsFile.syncImages = True) Then
                SliderList2.BeginUpdate()
                Dim tmpHead As HeadlineCheckItem = CType(SliderList2.Items.Item(0), HeadlineCheckItem)
                tmpHead.Checked = True
                tmpHead = CType(SliderList2.Items.Item(1), HeadlineCheckItem)
                tmpHead.Checked = True
                SliderList2.EndUpdate()
                settingsFile.syncAll = True
                settingsFile.showImages = True
            End If
            settingsFile.saveSettings()
        ElseIf (item.Tag = 3) Then
            'handle this bad boy as getting from slow storage to slow cache is gonna take a looonnnggg
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Only two changes move the cache. Turning storage on with a card present transfers
            ' the cache with True; turning it off transfers back with False. With no card, the row
            ' is unchecked and storage stays False. Any other combination only saves the settings.
            If ((Not settingsFile.storage) And (Checked)) Then
                'Card is currently NOT enabled and user selects it currently.
                'test if the user has a storage card
                If (settingsFile.testStorage) Then
                    settingsFile.transferCache(True) 'cause to transfer from slowers to fasters
                Else
                    SliderList2.BeginUpdate()
                    Dim tmpHead As HeadlineCheckItem = CType(SliderList2.Items.Item(3), HeadlineCheckItem)
                    tmpHead.Checked = False
                    SliderList2.EndUpdate()
                    MessageBox.Show("No storage card found!")
                    settingsFile.storage = False

                End If
            ElseIf ((Not Checked) And (settingsFile.storage)) Then
                'Card is currently enabled and user selects back to not use it
                SliderList2.BeginUpdate()
                Dim tmpHead As HeadlineCheckItem = CType(SliderList2.Items.Item(3), HeadlineCheckItem)
                tmpHead.Checked = False
                SliderList2.EndUpdate()
                settingsFile.transferCache(False)

            End If

            settingsFile.saveSettings()
            ' The wait cursor is reset only after the transfer and the save have both finished.
            System.Windows.Forms.Cursor.Current = Cursors.Default


        ElseIf (item.Tag = 4) Then
            ' AndAlso asks for confirmation only when the box was just checked, and "No" is the
            ' default button. The row works as a one-shot button: every path below unchecks it
            ' again.
            If ((Checked) AndAlso (MessageBox.Show("Are you sure?", "Clear Cache", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes)) Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Cursor.Show()
                settingsFile.clearCache()
                Cursor.Hide()
                Windows.Forms.Cursor.Current = Cursors.Default

                SliderList2.BeginUpdate()
                item.Checked = False
                SliderList2.EndUpdate()
                MessageBox.Show("Cache cleared!")
                ' After the cache is cleared, an offline session has nothing left to show, so the
                ' application exits.
                If (settingsFile.offline) Then
                    MessageBox.Show("You are offline and have no articles synced. Good bye!")
                    Application.Exit()
                End If
            Else
                SliderList2.BeginUpdate()
                item.Checked = False
                SliderList2.EndUpdate()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only the radio that has just become checked writes its Tag (10, 25 or 50) to perPage. The
    ''' settings are saved whether or not it is checked.
    ''' </summary>
    Private Sub radioItem_OnItemChecked(ByVal _Item As ARBOControls.PPC.SliderList.IItem, ByVal Checked As Boolean)
        Dim item As RadioItem = CType(_Item, RadioItem)

        If (item.Checked) Then settingsFile.perPage = item.Tag
        settingsFile.saveSettings()
    End Sub
#End Region

#Region "closing events"
    ''' <summary>
    ''' Each button shows its pressed image while the stylus is down and returns, on MouseUp, to the
    ''' normal image set in loadCommandsImages.
    ''' </summary>
    Private Sub pbAbout_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAbout.MouseDown
        pbAbout.Image = My.Resources.controls_abt_press
    End Sub
    Private Sub pbAbout_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAbout.MouseUp
        pbAbout.Image = My.Resources.controls_abt
    End Sub

    Private Sub pbExit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbExit.MouseDown
        pbExit.Image = My.Resources.controls_off_press
    End Sub
    Private Sub pbExit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbExit.MouseUp
        pbExit.Image = My.Resources.controls_off
    End Sub

    Private Sub pbSettings_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbSettings.MouseDown
        pbSettings.Image = My.Resources.controls_settings_press
    End Sub
    Private Sub pbSettings_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbSettings.MouseUp
        pbSettings.Image = My.Resources.controls_settings
    End Sub
    Private Sub pbBack_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBack.MouseDown
        pbBack.Image = My.Resources.controls_back_press
    End Sub
    Private Sub pbBack_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbBack.MouseUp
        pbBack.Image = My.Resources.controls_back
    End Sub
#End Region

End Class
