' Draws a two-column menu of nine section tiles into one bitmap and maps taps on it back to a
' section number. The shared constructor loads each section's normal and pressed image and each
' tile's size. reconstructMenu lays out the tiles and records their positions in itemXYArr. Paint
' records where the menu was drawn. ZenreLioItemQVGA's Click then hit-tests a tap against those
' recorded positions and rebuilds the picture with the hit tile pressed. Paint and reconstructMenu
' must therefore run before Click can find a tile.
Imports ARBOControls.PPC.SliderList

Public Class ZenreLioItem
    Inherits ImageItem

    Public Event OnItemClicked As ItemClicked

    Protected ThumbRect As Rectangle

    Public clickedItem As Integer
    Public section As Integer
    Public scaleFactor As Double

    Protected _top As Integer
    Protected sz As Size

    Private Shared imageArr() As Image
    Private Shared imageClickedArr() As Image

    ''' <summary>
    ''' Row i holds tile i's x and y in the menu bitmap; reconstructMenu rewrites them on every
    ''' call.
    ''' </summary>
    Public Shared itemXYArr(,) As Integer
    ''' <summary>
    ''' Row i holds tile i's width and height; tile 2 is twice as wide and fills a whole row.
    ''' </summary>
    Public Shared itemWHArr(,) As Integer

    Public Shared itemWidth As Integer
    Public Shared spacer As Integer

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    ''' <summary>
    ''' All four tables hold nine entries indexed by section number, 0 to 8.
    ''' </summary>
    Shared Sub New()
        ReDim imageArr(8)
        imageArr(0) = My.Resources.sect_topstories
        imageArr(1) = My.Resources.sect_world
        imageArr(2) = My.Resources.sect_singapore
        imageArr(3) = My.Resources.sect_seasia
        imageArr(4) = My.Resources.sect_asia
        imageArr(5) = My.Resources.sect_money
        imageArr(6) = My.Resources.sect_sports
        imageArr(7) = My.Resources.sect_techsci
        imageArr(8) = My.Resources.sect_lifestyle


        ReDim imageClickedArr(8)
        imageClickedArr(0) = My.Resources.sect_topstories_down
        imageClickedArr(1) = My.Resources.sect_world_down
        imageClickedArr(2) = My.Resources.sect_singapore_down
        imageClickedArr(3) = My.Resources.sect_seasia_down
        imageClickedArr(4) = My.Resources.sect_asia_down
        imageClickedArr(5) = My.Resources.sect_money_down
        imageClickedArr(6) = My.Resources.sect_sports_down
        imageClickedArr(7) = My.Resources.sect_techsci_down
        imageClickedArr(8) = My.Resources.sect_lifestyle_down

        ReDim itemXYArr(8, 1)

        itemXYArr(0, 0) = 0
        itemXYArr(0, 1) = 0

        itemXYArr(1, 0) = 0
        itemXYArr(1, 1) = 0

        itemXYArr(2, 0) = 0
        itemXYArr(2, 1) = 0

        itemXYArr(3, 0) = 0
        itemXYArr(3, 1) = 0

        itemXYArr(4, 0) = 0
        itemXYArr(4, 1) = 0

        itemXYArr(5, 0) = 0
        itemXYArr(5, 1) = 0

        itemXYArr(6, 0) = 0
        itemXYArr(6, 1) = 0

        itemXYArr(7, 0) = 0
        itemXYArr(7, 1) = 0

        itemXYArr(8, 0) = 0
        itemXYArr(8, 1) = 0


        ReDim itemWHArr(8, 1)

        itemWHArr(0, 0) = 160
        itemWHArr(0, 1) = 160

        itemWHArr(1, 0) = 160
        itemWHArr(1, 1) = 160

        itemWHArr(2, 0) = 160 * 2
        itemWHArr(2, 1) = 160

        itemWHArr(3, 0) = 160
        itemWHArr(3, 1) = 160

        itemWHArr(4, 0) = 160
        itemWHArr(4, 1) = 160

        itemWHArr(5, 0) = 160
        itemWHArr(5, 1) = 160

        itemWHArr(6, 0) = 160
        itemWHArr(6, 1) = 160

        itemWHArr(7, 0) = 160
        itemWHArr(7, 1) = 160

        itemWHArr(8, 0) = 160
        itemWHArr(8, 1) = 160

        itemWidth = 160
        spacer = 10

    End Sub

    Public Overrides Sub Paint(ByVal G As System.Drawing.Graphics, ByVal Top As Integer, ByVal Width As Integer)
        ' Records where the menu is painted (its top, the list's width, the picture's bounds) for
        ' Click to hit-test against.
        _top = Top
        sz = New Size(Width, Picture.Height)
        ' Centres the picture horizontally, or pins it to the left edge when it is wider than the
        ' list.
        ThumbRect = New Rectangle(Math.Max(0, (Width - Picture.Width) \ 2), Top, Picture.Width, Picture.Height)
        MyBase.Paint(G, Top, Width)

    End Sub

    ''' <summary>
    ''' Does nothing here; ZenreLioItemQVGA overrides it with the hit-testing.
    ''' </summary>
    Public Overrides Sub Click(ByVal Position As System.Drawing.Point)
    End Sub

    Public Shared Function reconstructMenu(ByVal clickedItem As Integer) As Image
        ' Fits two columns and five rows with spacers around them: 2*160+3*10 = 350 wide and
        ' 5*160+6*10 = 860 tall.
        Dim bmpMenu As New Bitmap(itemWidth * 2 + spacer * 3, (itemWidth * 5) + (spacer * 6))
        Dim menuGraphics As Graphics
        menuGraphics = Graphics.FromImage(bmpMenu)

        Using background As New SolidBrush(Color.FromArgb(29, 29, 29))
            menuGraphics.FillRectangle(background, New Rectangle(0, 0, bmpMenu.Width, bmpMenu.Height))
        End Using

        Dim h, v As Integer
        Dim ct As Integer

        v = spacer
        h = spacer

        For ct = 0 To imageArr.Length - 1

            itemXYArr(ct, 0) = h
            itemXYArr(ct, 1) = v

            If clickedItem = ct Then
                menuGraphics.DrawImage(imageClickedArr(ct), h, v)
            Else
                menuGraphics.DrawImage(imageArr(ct), h, v)
            End If


            ' With width 160 and spacer 10, tiles 0 and 1 sit at (10,10) and (180,10). After tile
            ' 1, h reaches 350 and a row break follows. Tile 2 sits alone at (10,180) and always
            ' breaks the row. Tiles 3–8 then pair up at y 350, 520 and 690, which ends at 850,
            ' inside the 860 height.
            If ct <> 2 Then
                h = h + (itemWidth + spacer)
            End If
            If ct = 2 Or h >= (spacer * 3) + itemWidth * 2 Then
                h = spacer
                v = v + (itemWidth + spacer)
            End If

        Next

        ' Only the Graphics is disposed; the bitmap goes to the caller.
        menuGraphics.Dispose()
        GC.Collect()

        Return bmpMenu

    End Function

End Class

Public Class ZenreLioItemQVGA
    Inherits ZenreLioItem

    Public Sub New(ByVal list As SliderList)
        MyBase.New(list)
    End Sub

    Public Overrides Sub Click(ByVal Position As System.Drawing.Point)
        Dim leftSpacer As Integer

        leftSpacer = ZenreLioItem.spacer

        ' Menus wider than 340 px are centred. For example, width 480 with scaleFactor 1 gives
        ' (480-340)/2 + 10 = 80.
        If sz.Width > 340 Then
            leftSpacer = CInt((sz.Width - 340) / 2) + ZenreLioItem.spacer * scaleFactor
        End If

        MyBase.Click(Position)

        ' A tap that hits no tile leaves section and clickedItem at -1.
        section = -1
        clickedItem = -1


        If ThumbRect.Contains(Position) Then
            ' menu area was clicked on !
            Dim TranslatedPos As New Point(Position.X, Position.Y - _top)
            Dim ct As Integer

            ' Tiles are tested in order and the first hit wins; a tap in a spacer gap matches
            ' none.
            For ct = 0 To 8
                Dim TmpR As New System.Drawing.Rectangle(leftSpacer + itemXYArr(ct, 0), itemXYArr(ct, 1), itemWHArr(ct, 0), itemWHArr(ct, 1))
                If TmpR.Contains(TranslatedPos) Then
                    clickedItem = ct
                    section = ct
                    Exit For
                End If
            Next

            If clickedItem <> -1 Then
                ' Redrawing with the tapped tile pressed also refreshes itemXYArr for the next
                ' tap.
                Picture = reconstructMenu(clickedItem)
            End If
        End If

    End Sub

End Class
