Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Microsoft.Win32

''' <summary>The rules and branches that the jobs rest on.</summary>
<Collection("viewer")>
Public Class RuleTests

    <Fact>
    Public Sub Refusals_LzwTiffAndGifKeepTheShownFile_UnreadableFileGivesMsg3()
        ' The junk file has a .tif name but text contents, so it is refused only when it is read.
        Dim shown = Tiff("shown.tif", 2), junk = Path.Combine(Dir, "junk.tif")
        IO.File.WriteAllText(junk, "not an image")
        Using f = Start()
            Open(f, shown)
            ' The LZW TIFF, GIF and junk files are opened after shown.tif; each shows one box and
            ' leaves the title, page groups and thumbnails as they were.
            Open(f, Tiff("lzw.tif", 1, 5, 16, 16))
            Open(f, Picture("refused.gif", ImageFormat.Gif))
            Open(f, junk)
            Assert.Equal("Imagistik Image Viewer  " & shown & "  (Page 1 of 2 pages)", f.Text)
            Assert.True(f.GroupBoxPages.Visible And f.GroupBoxThumbnails.Visible)
            ' Each box keeps its own text, so this fixes both the order of the refusals and their
            ' exact wording.
            Assert.Equal({"TIFF with LZW compression is disabled.  Will be enabled when LZW patent expires in June 2003.",
                          "GIF with LZW compression is disabled.  Will be enabled when LZW patent expires in June 2003.",
                          "The file cannot be opened.  (" & junk & ")"}, Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub SinglePageFile_HidesPagesAndThumbnailsAndDisablesPagesMenu()
        Using f = Start()
            Open(f, Tiff("before-single.tif", 3))
            Open(f, Picture("single.png", ImageFormat.Png))
            ' Opening a one-page PNG after a three-page TIFF hides the page group, the thumbnails
            ' and ButtonThumbs, and disables the Pages menu.
            Assert.False(f.GroupBoxPages.Visible Or f.GroupBoxThumbnails.Visible Or f.ButtonThumbs.Visible Or f.MenuPages.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RecentFiles_ReopenedMovesUp_FourKept_BrowsingLeavesThem_SavedAndRestoredInOrder()
        Dim r = Enumerable.Range(1, 5).Select(Function(i) Tiff("r" & i & ".tif", 1)).ToArray()
        ' Lists the visible recent items from MenuRecent5 upward, so the oldest file kept comes
        ' first and the newest comes last.
        Dim recents = Function(f As WindowsApplication2.Form1) {f.MenuRecent5, f.MenuRecent4, f.MenuRecent3, f.MenuRecent2, f.MenuRecent1}.Where(Function(m) m.Visible).Select(Function(m) m.Text)
        Using f = Start()
            For Each file In r
                Open(f, file)
            Next
            ' Five files were opened but four are kept; r(0), the first one opened, is dropped.
            Assert.Equal({r(1), r(2), r(3), r(4)}, recents(f))
            Open(f, r(2))
            ' Reopening r(2) moves it from the middle to the newest place, with no duplicate.
            Assert.Equal({r(1), r(3), r(4), r(2)}, recents(f))
            Open(f, r(3), r(4))
            f.ButtonNext.PerformClick()
            f.MenuPrior.PerformClick()
            ' Of the two files chosen together, only r(3), the one shown first, moves up. Reaching
            ' r(4) with Next and Prior leaves the list as it was.
            Assert.Equal({r(1), r(4), r(2), r(3)}, recents(f))
            f.Close()
        End Using
        ' LastFiles stores the list oldest first, with each path followed by "*", including the
        ' last one.
        Assert.Equal(r(1) & "*" & r(4) & "*" & r(2) & "*" & r(3) & "*", Registry.CurrentUser.OpenSubKey(Key).GetValue("LastFiles"))
        Using f = Start(keep:=True)
            Assert.Equal({r(1), r(4), r(2), r(3)}, recents(f))
        End Using
    End Sub

    <Fact>
    Public Sub NextPrior_WrapAtBothEnds_OnlyWithMoreThanOneFile()
        Dim a = Tiff("wrap-a.tif", 1), b = Tiff("wrap-b.tif", 1), c = Tiff("wrap-c.tif", 1)
        Using f = Start()
            Open(f, a, b, c)
            ' Prior from the first file wraps to the last, c, and Next from c wraps back to a.
            f.MenuPrior.PerformClick()
            Assert.Contains(c, f.Text)
            f.MenuNext.PerformClick()
            Assert.Contains(a, f.Text)
            Open(f, b)
            ' With one file chosen, both Next and Prior are disabled.
            Assert.False(f.MenuNext.Enabled Or f.ButtonPrior.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Zoom_InOutByFourthsFitWidthFitPage_JpegOpensFitted_NextFileAtActualSize()
        Using f = Start()
            Open(f, Tiff("zoom-rules.tif", 1))
            Assert.Equal(New Size(800, 1000), f.PictureBox2.Size)
            f.MenuZoomIn.PerformClick()
            ' Each zoom step is a fourth: 800 * 1.25 = 1000 and 1000 * 1.25 = 1250. Zoom out takes
            ' the view back from 1250 to 1000 high and 800 wide.
            Assert.Equal(New Size(1000, 1250), f.PictureBox2.Size)
            f.ButtonZoomOut.PerformClick()
            Assert.Equal(New Size(800, 1000), f.PictureBox2.Size)
            Assert.Equal(New Point(f.ButtonZoomOut.Left, f.ButtonZoomOut.Bottom), f.Marker.Location)
            f.MenuWidth.PerformClick()
            ' The panel is 660 wide, so fitting the width gives 660 * 500 / 400 = 825 high.
            Assert.Equal(New Size(f.Panel1.Width, 825), f.PictureBox2.Size)
            f.MenuFit.PerformClick()
            Assert.Equal(New Size(528, f.Panel1.Height), f.PictureBox2.Size)
            f.MenuActual.PerformClick()
            Open(f, Picture("fitted.jpg", ImageFormat.Jpeg))
            ' A JPEG opens fitted to the page, 528 x 660, even right after Actual size was chosen.
            Assert.Equal(New Size(528, 660), f.PictureBox2.Size)
            Open(f, Tiff("actual-after-jpeg.tif", 1))
            ' The next TIFF opens at actual size again, 800 x 1000.
            Assert.Equal(New Size(800, 1000), f.PictureBox2.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Rotate_SecondQuarterTurnBringsSizesBack_TurnedPageFitsWidth()
        Using f = Start()
            Open(f, Tiff("rotate-back.tif", 1))
            f.MenuRotate270.PerformClick()
            f.MenuRotate270.PerformClick()
            ' Two turns of 270 degrees make a half turn, which brings back the unturned width and
            ' height.
            Assert.Equal(New Size(800, 1000), f.PictureBox2.Size)
            ' A page turned a quarter fits its height, now its width, to the panel's width.
            f.MenuRotate90.PerformClick()
            f.MenuWidth.PerformClick()
            ' After a quarter turn the page is 1000 x 800, so fitting its width to 660 gives 660 *
            ' 800 / 1000 = 528 high.
            Assert.Equal(New Size(f.Panel1.Width, 528), f.PictureBox2.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Thumbnails_OneStepScrollRendersOne_ClickOpensPage_MarkerFollows_StripFullNearEnd_RebuildInOrder()
        Using f = Start()
            Open(f, Tiff("strip.tif", 7))
            ' After the scroll, Page2 should keep its image, while Page1 should get a new one.
            Dim kept = f.Page2.Image, reused = f.Page1.Image
            f.VScrollBar3.Value = 1
            Raise(f.VScrollBar3, "Scroll", New ScrollEventArgs(ScrollEventType.EndScroll, 1))
            ' One step down moves the top box, Page1, to the bottom slot, and Page2 moves up to
            ' the top slot.
            Assert.Equal({46, 540}, {f.Page2.Top, f.Page1.Top})
            Assert.Same(kept, f.Page2.Image)
            Assert.NotSame(reused, f.Page1.Image)
            Raise(f.Page1, "Click", EventArgs.Empty)
            ' Page1 now shows the sixth page, so clicking it opens page 6.
            Assert.EndsWith("(Page 6 of 7 pages)", f.Text)
            Assert.True(f.marker2.Visible)
            Assert.Equal(f.Page1.Top, f.marker2.Top)
            f.ButtonLastPage.PerformClick()
            f.ButtonThumbnails.PerformClick()
            ' With page 7 open, a rebuild fills all five slots, so the strip starts at page 3 and
            ' the scroll value is 2 (7 - 5).
            Assert.Equal(2, f.VScrollBar3.Value)
            Assert.All({f.Page1, f.Page2, f.Page3, f.Page4, f.Page5}, Sub(p) Assert.NotNull(p.Image))
            f.VScrollBar3.Value = 0
            Raise(f.VScrollBar3, "Scroll", New ScrollEventArgs(ScrollEventType.EndScroll, 0))
            ' Page n is grey 40 * n: the second slot shows page 2.
            Dim second = {f.Page1, f.Page2, f.Page3, f.Page4, f.Page5}.Single(Function(p) p.Top = 170)
            ' Page 2 is grey 80 (40 * 2), so this pixel tells which page the slot shows.
            Assert.Equal(80, CType(second.Image, Bitmap).GetPixel(5, 5).R)
            ' A rebuild after a one-page scroll puts each box back in its slot, top to bottom; slots
            ' that a shorter file has no page for are out of view.
            Dim shown = Function() {f.Page1, f.Page2, f.Page3, f.Page4, f.Page5}.Where(Function(p) p.Left < f.GroupBoxThumbnails.Width).OrderBy(Function(p) p.Top).Select(Function(p) CInt(CType(p.Image, Bitmap).GetPixel(5, 5).R))
            f.ButtonFirstPage.PerformClick()
            f.VScrollBar3.Value = 1
            Raise(f.VScrollBar3, "Scroll", New ScrollEventArgs(ScrollEventType.EndScroll, 1))
            f.ButtonThumbnails.PerformClick()
            ' Even after the one-step scroll, the rebuild around page 1 shows pages 1 to 5 in
            ' order, greys 40 to 200.
            Assert.Equal({40, 80, 120, 160, 200}, shown())
            Open(f, Tiff("strip-short.tif", 3))
            Assert.Equal({40, 80, 120}, shown())
            ' A short file's strip always starts at its first page, and a slot opens the page shown.
            f.ButtonLastPage.PerformClick()
            f.ButtonThumbnails.PerformClick()
            ' With only three pages, the rebuild still starts at page 1 when page 3 is open.
            Assert.Equal({40, 80, 120}, shown())
            Raise(f.Page2, "Click", EventArgs.Empty)
            Assert.EndsWith("(Page 2 of 3 pages)", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Pages_FirstAndLastDisableTheirButtons_SelectPageIgnoresText()
        Using f = Start()
            Open(f, Tiff("ends.tif", 3))
            f.MenuLastPage.PerformClick()
            ' On the last page, the Last and Next buttons and the Last menu item are disabled, and
            ' First stays enabled.
            Assert.False(f.ButtonLastPage.Enabled Or f.ButtonNextPage.Enabled Or f.MenuLastPage.Enabled)
            Assert.True(f.ButtonFirstPage.Enabled)
            f.ButtonFirstPage.PerformClick()
            Assert.False(f.ButtonFirstPage.Enabled Or f.ButtonPriorPage.Enabled Or f.MenuPriorPage.Enabled)
            Assert.True(f.ButtonLastPage.Enabled)
            SelectPage(f, "two")
            ' Text that is not a number leaves the open page as it was.
            Assert.EndsWith("(Page 1 of 3 pages)", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Print_RangeRepeatsPerCopyAtPhysicalSize_LargePageScaledDownKeepingShape()
        Using f = Start()
            Open(f, Tiff("range.tif", 3, dpi:=100))
            Dim preview As New PreviewPrintController
            ' A preview controller keeps each printed sheet as an image instead of sending it to a
            ' printer.
            f.PrintDocument1.PrintController = preview
            Print(f, 2, 3, 2)
            Dim sheets = preview.GetPreviewPageInfo()
            ' Page n is grey 40 * n. The preview has a pixel per hundredth of an inch, so a 400 x 500
            ' page at 100 dpi covers 400 x 500 pixels.
            Assert.Equal({80, 120, 80, 120}, sheets.Select(Function(s) CInt(CType(s.Image, Bitmap).GetPixel(397, 497).R)))
            Dim sheet = CType(sheets(0).Image, Bitmap)
            ' A value of -1 is opaque white: nothing is drawn just right of or below the 400 x 500
            ' page.
            Assert.Equal({-1, -1}, {sheet.GetPixel(403, 10).ToArgb(), sheet.GetPixel(10, 503).ToArgb()})
            Assert.EndsWith("(Page 1 of 3 pages)", f.Text)

            ' A 1700 x 850 page at 100 dpi is 17 x 8.5 inches, wider than the paper's bounds.
            Open(f, Tiff("large.tif", 1, w:=1700, h:=850, dpi:=100))
            preview = New PreviewPrintController
            f.PrintDocument1.PrintController = preview
            ' The print dialog is just confirmed, so every page is printed once.
            Answers.Enqueue(Sub(d) Find(Of Button)(d, "OK").PerformClick())
            f.ButtonPrint.PerformClick()
            ' 17 by 8.5 inches, scaled down to the width of the page's bounds and half as high.
            sheet = preview.GetPreviewPageInfo().Single().Image
            Dim w = f.PrintDocument1.DefaultPageSettings.Bounds.Width
            ' Scaled to the bounds' width w, the 2:1 page is w / 2 high. The pixels inside are
            ' grey 40, and the pixels just below and to the right are white.
            Assert.Equal({40, -1, -1}, {CInt(sheet.GetPixel(w - 3, w \ 2 - 3).R), sheet.GetPixel(w - 3, w \ 2 + 3).ToArgb(), sheet.GetPixel(w + 3, 10).ToArgb()})
        End Using
    End Sub

    <Fact>
    Public Sub Info_NamesTiffCompressionOfTheShownFileAfterARefusal()
        Using f = Start()
            Open(f, Tiff("plain.tif", 1))
            ' An LZW file is refused, and Info still describes the shown file.
            Open(f, Tiff("lzw-info.tif", 1, 5, 16, 16))
            f.MenuInfo.PerformClick()
            ' Boxes(0) is the LZW refusal, so the Info text is the second box, and it names the
            ' shown file's compression.
            Assert.StartsWith("TIFF Uncompressed" & vbCrLf, Boxes(1))
        End Using
    End Sub
End Class
