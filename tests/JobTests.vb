Imports Microsoft.Win32

''' <summary>One test for each job of the viewer, driven through its menus and buttons.</summary>
<Collection("viewer")>
Public Class JobTests

    <Fact>
    Public Sub Start_ShowsTitleAndIntro()
        ' Start clears the saved settings first, so this checks the title, intro text and width
        ' that a first run shows.
        Using f = Start()
            Assert.Equal("Imagistik Image Viewer", f.Text)
            Assert.Contains("Imagistik Image Viewer", f.RichTextBoxAd.Text)
            ' With no saved settings, the window opens as wide as the primary screen.
            Assert.Equal(Screen.PrimaryScreen.Bounds.Width, f.Width)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the built program as a separate process, so that its Load can show a box and end
    ''' without taking the test host down with it.
    ''' </summary>
    <Fact>
    Public Sub Licence_NumberNotMatchingNameShowsMsg2AndEnds()
        ' The child's own settings, written where Mono keeps HKCU under its home folder.
        Dim home = Path.Combine(Dir, "home-licence")
        ' Mono keeps HKCU as folders under the home folder, one values.xml per key, so writing
        ' this file is how the child finds a licence value already saved.
        Dim settings = Directory.CreateDirectory(Path.Combine(home, ".mono/registry/CurrentUser/software/daldanor inc/imagistik/settings")).FullName
        IO.File.WriteAllText(Path.Combine(settings, "values.xml"), "<values><value name=""Lic"" type=""string"">abcdefgh|12345</value></values>")
        ' Runs with no arguments and with the prepared home folder, so only the written settings
        ' differ from a first run.
        Dim p = Child("", home)
        Try
            ' Load shows the box before the window, so the only window with the bare title is msg2.
            Xdo("windowactivate --sync " & Window("^Imagistik Image Viewer$") & " key Return")
            Assert.True(p.WaitForExit(30000))
        Finally
            ' Kills the child so that a failed assertion leaves no process behind.
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub OpenFiles_ShowsAlphabeticallyFirstWithPagesAndThumbnails()
        ' b is written first, so the alphabetical choice of a shows that the order of writing does
        ' not decide.
        Dim b = Tiff("open-b.tif", 3), a = Tiff("open-a.tif", 3)
        Using f = Start()
            Open(f, b, a)
            ' The title joins the program name, the full path and the page count, with two spaces
            ' on each side of the path.
            Assert.Equal("Imagistik Image Viewer  " & a & "  (Page 1 of 3 pages)", f.Text)
            Assert.True(f.GroupBoxPages.Visible And f.GroupBoxThumbnails.Visible And f.MenuNext.Enabled)
            ' A 400 x 500 page at 50 dpi shows at 800 x 1000 at actual size, twice its pixel size.
            Assert.Equal(New Size(800, 1000), f.PictureBox2.Size)
            ' The overview keeps the page's shape at 144 pixels high: 144 * 400 / 500 = 115.2, so
            ' 115 wide.
            Assert.Equal(New Size(115, 144), f.PictureBox1.Image.Size)
            Assert.NotNull(f.Page3.Image)
        End Using
    End Sub

    <Fact>
    Public Sub CommandLine_OpensTheFile()
        ' A path with spaces comes in quotes.
        Dim file = Tiff("command line.tif", 2)
        ' The path with spaces is wrapped in quotes so that the child receives it as one argument,
        ' and a fresh home folder gives it no saved settings.
        Dim p = Child("""" & file & """", Directory.CreateDirectory(Path.Combine(Dir, "home-cmd")).FullName)
        Try
            ' The backslashes escape the brackets, because xdotool reads the title as a regular
            ' expression.
            Assert.NotEqual("", Window("command line.tif  \(Page 1 of 2 pages\)"))
        Finally
            ' The viewer does not end by itself, so it is always killed once its window has been
            ' seen.
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NextPrior_StepThroughChosenFiles()
        Dim a = Tiff("np-a.tif", 1), b = Tiff("np-b.tif", 2)
        Using f = Start()
            Open(f, a, b)
            ' Next moves from a to b, and Prior moves back from b to a.
            f.ButtonNext.PerformClick()
            Assert.Contains(b, f.Text)
            f.MenuPrior.PerformClick()
            Assert.Contains(a, f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RecentFiles_NewestOnTopAndClickOpens()
        Dim a = Tiff("recent-a.tif", 1), b = Tiff("recent-b.tif", 1)
        Using f = Start()
            Open(f, a)
            Open(f, b)
            ' The recent list fills from MenuRecent5 upward, so the newest file takes the higher
            ' item, MenuRecent4.
            Assert.Equal({b, a}, {f.MenuRecent4.Text, f.MenuRecent5.Text})
            f.MenuRecent5.PerformClick()
            Assert.Contains(a, f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Pages_MenuButtonComboAndSelectPage()
        Using f = Start()
            Open(f, Tiff("pages.tif", 3))
            f.MenuNextPage.PerformClick()
            Assert.EndsWith("(Page 2 of 3 pages)", f.Text)
            f.ButtonLastPage.PerformClick()
            Assert.EndsWith("(Page 3 of 3 pages)", f.Text)
            ' Setting SelectedIndex raises the combo box's change, which opens page 1 just as
            ' picking it by hand does.
            f.ComboBoxPages.SelectedIndex = 0
            Assert.EndsWith("(Page 1 of 3 pages)", f.Text)
            SelectPage(f, "2")
            Assert.EndsWith("(Page 2 of 3 pages)", f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Thumbnails_ClickOpensPageAndStripTurnsOffAndOn()
        Using f = Start()
            Open(f, Tiff("thumbs.tif", 7))
            Assert.All({f.Page1, f.Page2, f.Page3, f.Page4, f.Page5}, Sub(p) Assert.NotNull(p.Image))
            ' Raise calls the picture box's own OnClick, so the viewer's Click handler runs as it
            ' would for a real click.
            Raise(f.Page3, "Click", EventArgs.Empty)
            Assert.EndsWith("(Page 3 of 7 pages)", f.Text)
            ' marker2 is lined up with the clicked thumbnail, which is the open page.
            Assert.Equal(f.Page3.Top, f.marker2.Top)
            f.ButtonDisableThumbs.PerformClick()
            Assert.False(f.GroupBoxThumbnails.Visible Or f.MenuEnableThumbs.Checked)
            f.ButtonThumbs.PerformClick()
            Assert.True(f.GroupBoxThumbnails.Visible And f.MenuEnableThumbs.Checked)
            ' Unchecking the menu item hides the strip and brings back ButtonThumbs, so the strip
            ' can be shown again with one click.
            f.MenuEnableThumbs.PerformClick()
            Assert.True(f.ButtonThumbs.Visible And Not f.GroupBoxThumbnails.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Zoom_FitPageMovesMarkerAndModeIsSaved()
        Using f = Start()
            Open(f, Tiff("zoom.tif", 1))
            f.ButtonFit.PerformClick()
            ' The panel is 660 high: 660 * 400 / 500 = 528 wide.
            Assert.Equal(New Size(528, 660), f.PictureBox2.Size)
            ' Marker sits just below the button of the active size mode.
            Assert.Equal(New Point(f.ButtonFit.Left, f.ButtonFit.Bottom), f.Marker.Location)
            f.Close()
        End Using
        ' Closing saves the size mode, and Fit page is stored as "4".
        Assert.Equal("4", Registry.CurrentUser.OpenSubKey(Key).GetValue("SizeMode"))
    End Sub

    <Fact>
    Public Sub Rotate_TurnsViewAndOverview()
        Using f = Start()
            Open(f, Tiff("rotate.tif", 1))
            f.ButtonRotate90.PerformClick()
            ' A quarter turn swaps the view's width and height, 800 x 1000 to 1000 x 800, and the
            ' overview's, 115 x 144 to 144 x 115.
            Assert.Equal(New Size(1000, 800), f.PictureBox2.Size)
            Assert.Equal(New Size(144, 115), f.PictureBox1.Image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub Overview_DragAndScrollBarsMoveTheView()
        Using f = Start()
            Open(f, Tiff("pan.tif", 1))
            ' The three raised mouse events drag the overview's rectangle from (10, 10) to (30,
            ' 40).
            Raise(f.PictureBox1, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
            Raise(f.PictureBox1, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 30, 40, 0))
            Raise(f.PictureBox1, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 30, 40, 0))
            ' The rectangle moved 20 by 30 overview pixels, 800 / 115 and 1000 / 144 view pixels each.
            Assert.Equal(New Point(-139, -208), f.PictureBox2.Location)
            ' The scroll bars follow the drag, holding the same offsets as the view's location,
            ' with the sign turned.
            Assert.Equal({139, 208}, {f.HScrollBar2.Value, f.VScrollBar2.Value})
            f.VScrollBar2.Value = 100
            ' Setting Value alone does not move the view; the Scroll event does, and the view then
            ' moves to -100.
            Raise(f.VScrollBar2, "Scroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 100))
            Assert.Equal(-100, f.PictureBox2.Top)
        End Using
    End Sub

    <Fact>
    Public Sub Print_RangeAndCopiesLandInThePdfPrinter()
        ' Printing here goes to a PDF printer, which writes into ~/PDF, so any file that is new
        ' after the print is the job's output.
        Dim pdfs = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")).FullName
        Dim before = Directory.GetFiles(pdfs), pdf As String = Nothing
        Using f = Start()
            Open(f, Tiff("print.tif", 3, dpi:=100))
            Print(f, 2, 3, 2)
            ' Printing a range leaves the view on the page it showed before.
            Assert.EndsWith("(Page 1 of 3 pages)", f.Text)
        End Using
        Assert.True(Wait(Function()
                             pdf = Directory.GetFiles(pdfs).Except(before).FirstOrDefault()
                             ' Waiting for %%EOF makes sure the PDF has been written to its end
                             ' before its pages are counted.
                             Return pdf IsNot Nothing AndAlso IO.File.ReadAllText(pdf).Contains("%%EOF")
                         End Function))
        ' Pages 2 to 3, two copies, gives 4 pages. [^s] keeps /Type /Pages, the page tree, out of
        ' the count.
        Assert.Equal(4, Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(pdf), "/Type ?/Page[^s]").Count)
    End Sub

    <Fact>
    Public Sub SavePdf_GateShowsMsg1()
        Using f = Start()
            Open(f, Tiff("pdf.tif", 1))
            f.ButtonPDF.PerformClick()
            ' Boxes holds exactly one text, so the gate shows one box and nothing else.
            Assert.Equal({"Saving as PDF is not available in this version."}, Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub Email_StartsTheMailProgramWithTheFile()
        ' A unique name makes the outbox line for this run tell apart lines left by earlier runs.
        Dim file = Tiff("mail-" & Guid.NewGuid().ToString("N") & ".tif", 1)
        Dim outbox = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "mail-outbox.txt")
        ' Counts the outbox lines that end with this file's full path and byte count, the line the
        ' mail program appends for each message.
        Dim sent = Function() If(IO.File.Exists(outbox), IO.File.ReadAllLines(outbox).Count(Function(l) l.EndsWith(file & " (" & New FileInfo(file).Length & " bytes)")), 0)
        Using f = Start()
            Open(f, file)
            f.MenuEmail.PerformClick()
            Assert.True(Wait(Function() sent() = 1))
            ' A program path in quotes, as one with spaces is registered, starts the same way.
            Using k = Registry.ClassesRoot.OpenSubKey("mailto\shell\open\command", True)
                Dim registered As String = k.GetValue("")
                ' Wraps the program path in quotes by adding one at the start and one after
                ' ".exe"; the value that was there is put back in Finally, even on failure.
                k.SetValue("", """" & registered.Replace(".exe ", ".exe"" "))
                Try
                    f.MenuEmail.PerformClick()
                    Assert.True(Wait(Function() sent() = 2))
                Finally
                    k.SetValue("", registered)
                End Try
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Info_NamesTypeSizeResolutionAndPixelFormat()
        Using f = Start()
            Open(f, Tiff("info.tif", 1, 4, 64, 64))
            f.MenuInfo.PerformClick()
            ' Only the start is checked, because the pixel format's name is left to GDI+.
            Assert.StartsWith("TIFF Group 4" & vbCrLf & "Size: 64x64 pixels" & vbCrLf & "Resolution: 50x50" & vbCrLf & "Pixel format: ", Boxes.Single())
        End Using
    End Sub

    <Fact>
    Public Sub Help_OpensHelpWindowThatOpeningAFileCloses()
        Using f = Start()
            f.MenuHelp.PerformClick()
            ' Single fails if Help opened no window or more than one.
            Dim help = Application.OpenForms.OfType(Of WindowsApplication2.FormHelp)().Single()
            Assert.True(help.Visible)
            Open(f, Tiff("help.tif", 1))
            ' Opening a file disposes the help window, not just hides it.
            Assert.True(help.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsNameVersionCopyrightAndLicensee()
        Using f = Start()
            f.MenuAbout.PerformClick()
            ' With no saved settings, the About text ends right after "Licensed to ".
            Assert.Matches("^Imagistik Image Viewer: .+\r\n\r\nVersion 1\.0\.0\r\n\r\nCopyright .+\r\n\r\n.+\r\n\r\nLicensed to $", Boxes.Single())
        End Using
    End Sub

    <Fact>
    Public Sub Exit_EndsAtOnceWithoutSaving()
        Dim home = Directory.CreateDirectory(Path.Combine(Dir, "home-exit-" & Guid.NewGuid().ToString("N"))).FullName
        Dim p = Child("", home)
        Try
            ' The 500 ms delay between keys gives the File menu time to open before x picks Exit.
            Xdo("windowactivate --sync " & Window("^Imagistik Image Viewer$") & " key --delay 500 alt+f x")
            Assert.True(p.WaitForExit(30000))
            ' Exit ends the program without writing settings, so no values.xml appears anywhere
            ' under the child's home.
            Assert.Empty(Directory.GetFiles(home, "values.xml", SearchOption.AllDirectories))
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub Close_SavesSettingsThatTheNextStartRestores()
        Dim file = Tiff("close.tif", 2)
        Using f = Start()
            Open(f, file)
            ' Fit width and thumbnails off are saved on close and restored, along with the marker
            ' and the recent file.
            f.MenuWidth.PerformClick()
            f.ButtonDisableThumbs.PerformClick()
            f.Close()
        End Using
        Using f = Start(keep:=True)
            Assert.True(f.MenuWidth.Checked And Not f.MenuEnableThumbs.Checked)
            Assert.Equal(f.ButtonWidth.Left, f.Marker.Left)
            Assert.Equal(file, f.MenuRecent5.Text)
        End Using
    End Sub

    <Fact>
    Public Sub IntroLink_StartsTheLink()
        ' Mono here does not hand web addresses on to xdg-open, so the link is a program that
        ' writes down that it ran.
        Dim link = Path.Combine(Dir, "link.sh"), ran = Path.Combine(Dir, "link-ran")
        ' The marker file is deleted first, so that a file left by an earlier run cannot pass the
        ' test.
        IO.File.Delete(ran)
        IO.File.WriteAllText(link, "#!/bin/sh" & vbLf & "touch " & ran & vbLf)
        ' The script is made executable, so that starting the link's target runs it.
        Process.Start(New ProcessStartInfo("chmod", "+x " & link) With {.UseShellExecute = False}).WaitForExit()
        Using f = Start()
            ' Raises LinkClicked with the script's path as the link text, as clicking a link in
            ' the intro would.
            Raise(f.RichTextBoxAd, "LinkClicked", New LinkClickedEventArgs(link))
            Assert.True(Wait(Function() IO.File.Exists(ran)))
        End Using
    End Sub
End Class
