''' <summary>
''' Runs a single-window viewer for raster images, including multipage TIFF, with a navigator
''' thumbnail, a five-slot page strip, zoom, quarter-turn rotation, printing and a recent-files list
''' kept under the current user's registry settings. Files enter through openfile2, which loads img,
''' resets page, rotation and scroll state, sizes the view and refills the page list. The sizing
''' routines then read img_w, img_h, rez_x, rez_y, zz and isrotated from the fields and recompute
''' ww, hh, the navigator rectangle and the scroll ranges. Page changes go through ComboBoxPages:
''' setting its text to a 1-based number selects that item, and its handler calls openpage with the
''' 0-based index. The strip and its marker rely on VScrollBar3.Value being the first page shown,
''' and all sizing relies on the panel size w by h fixed in Form1_Load.
''' </summary>
Public Class Form1

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Drawing surface taken once from the navigator box. The viewport rectangle is drawn through
    ''' it, so the rectangle is not part of the thumbnail image and has to be drawn again after the
    ''' box repaints.
    ''' </summary>
    Private g As Graphics
    ''' <summary>
    ''' Two-pixel blue pen for the viewport rectangle; it is disposed when the form closes.
    ''' </summary>
    Private P As Pen
    ''' <summary>
    ''' Last viewport rectangle drawn on the navigator, in thumbnail pixels; the paint, click and
    ''' activate handlers redraw it as it stands.
    ''' </summary>
    Private R As Rectangle
    ''' <summary>
    ''' xx and yy hold the mouse-down point on the navigator; xx2 and yy2 hold the rectangle's
    ''' offset from before the drag, so a drag moves the rectangle relative to where it already was.
    ''' </summary>
    Private xx, yy, xx2, yy2 As Integer
    ''' <summary>
    ''' Navigator thumbnail size: the longer side is 144 and the other keeps the shown proportions,
    ''' e.g. a page shown 850 by 1100 gives 111 by 144.
    ''' </summary>
    Private thumb_w, thumb_h As Integer
    ''' <summary>
    ''' The open image; its active frame is switched for the shown page, for thumbnails and while
    ''' printing.
    ''' </summary>
    Private img As Image
    ''' <summary>
    ''' sq is the viewport side in navigator pixels, and 0 means the whole page fits, so no
    ''' rectangle is drawn and dragging does nothing. sq1 and sq2 are the rectangle's width and
    ''' height, capped one pixel under the thumbnail size.
    ''' </summary>
    Private sq, sq1, sq2 As Integer
    ''' <summary>
    ''' Receives the return values of the Function routines; openfile is the only place that tests
    ''' it.
    ''' </summary>
    Private result As Integer
    ''' <summary>
    ''' Converts navigator pixels to view pixels horizontally: shown width over thumb_w, e.g. 850 /
    ''' 111 is about 7.66. rat2 below does the same vertically.
    ''' </summary>
    Private rat As Single
    Private rat2 As Single
    ''' <summary>
    ''' Resolution per axis divided by 100, so dividing pixels by it shows the page at 100 pixels
    ''' per inch: 300 dpi gives 3, and 2550 pixels show as 850. Values under 0.02 are replaced by 1;
    ''' rez_r is their ratio.
    ''' </summary>
    Private rez_x, rez_y, rez_r As Single
    ''' <summary>
    ''' Index of the last page, the frame count minus one, so 0 means a single page.
    ''' </summary>
    Private nrpages As Integer
    ''' <summary>
    ''' Zero-based index of the shown page; the title and the combo box show it plus one.
    ''' </summary>
    Private currentpage As Integer
    Private currentfile As String
    ''' <summary>
    ''' Frame dimension of the open image, taken from its first listed dimension; SelectActiveFrame
    ''' in this class uses it for each page switch.
    ''' </summary>
    Private oFDimension As System.Drawing.Imaging.FrameDimension
    ''' <summary>
    ''' Value of the strip scroll bar when the strip was last built or shifted; scrolling compares
    ''' the new value with it to choose a one-page shift or a full rebuild.
    ''' </summary>
    Private last_scroll As Integer
    ''' <summary>
    ''' w and h are the view panel's width and height, set once on load; img_w and img_h are the
    ''' shown frame's size in pixels.
    ''' </summary>
    Private w, h, img_w, img_h As Integer
    ''' <summary>
    ''' Zoom factor applied to the 100-pixels-per-inch size; the sizing routines treat 0 or below as
    ''' 1.
    ''' </summary>
    Private zz As Single
    ''' <summary>
    ''' Sizing mode as the code uses it: 0 keeps the manual zoom, 1 marks a freshly opened JPEG, 3
    ''' fits the width, 4 fits the page, and -1 is set by the mode buttons so get_zz reads whichever
    ''' menu item is checked.
    ''' </summary>
    Private zz_mode As Integer
    ''' <summary>
    ''' Shown page size in view pixels after resolution, zoom and rotation.
    ''' </summary>
    Private ww, hh As Integer
    Private rotatevar As Integer
    ''' <summary>
    ''' 1 while the shown page is turned a quarter, so sizing swaps width and height; a second
    ''' quarter turn sets it back to 0 because the sides match the unturned page again.
    ''' </summary>
    Private isrotated As Integer
    ''' <summary>
    ''' Files chosen together in the last open dialog, kept sorted; Next and Prior walk through it
    ''' and wrap around at both ends.
    ''' </summary>
    Private ListNextPrior As ListBox
    ''' <summary>
    ''' Recent files, oldest first; saved with a * after each entry when the form closes and used to
    ''' refill the Recent menu items.
    ''' </summary>
    Private ListRecentFiles As ListBox
    ''' <summary>
    ''' Index in ListNextPrior of the file shown from the last multi-file selection.
    ''' </summary>
    Private currentnextprior As Integer
    Private appname As String
    ''' <summary>
    ''' Print resolution per axis in whole hundreds of dpi, rounded as an Integer, so 300 dpi gives
    ''' 3; a result of 0 is replaced by 1.
    ''' </summary>
    Private rez_x_p, rez_y_p As Integer
    ''' <summary>
    ''' Page size on paper in hundredths of an inch: pixels divided by rez_x_p and rez_y_p.
    ''' </summary>
    Private ww_p, hh_p As Integer
    Private printedcopies As Integer
    ''' <summary>
    ''' Copy count taken from the print dialog before the printer's own count is set to 1.
    ''' </summary>
    Private printcopies As Integer
    ''' <summary>
    ''' Pages printed of the current copy; it returns to 0 after the last page of the range, so the
    ''' next copy starts over.
    ''' </summary>
    Private printedpages As Integer
    ''' <summary>
    ''' Sheets printed in the whole job; PrintPage ends the job when it reaches copies times range
    ''' length.
    ''' </summary>
    Private cumprintedpages As Integer
    Private currentthumb As Integer
    ''' <summary>
    ''' Screen positions of the five strip slots from top to bottom, set on load; p999 parks a box
    ''' outside the visible strip.
    ''' </summary>
    Private p1, p2, p3, p4, p5, p999 As Point
    Private licensee As String
    ''' <summary>
    ''' Command-line path with quotes removed; opened on the first activation and then cleared.
    ''' </summary>
    Private cmd As String
    Private screenwidth As Integer
    Private screenheight As Integer
    ''' <summary>
    ''' 1 while NextPrior opens a file, so browsing a selection leaves the recent list alone; 0
    ''' otherwise.
    ''' </summary>
    Private recentfile_off As Int32
    ''' <summary>
    ''' 1 for JPEG files: the view box shows the full image stretched instead of a resized copy, and
    ''' the first sizing fits the page.
    ''' </summary>
    Private display2fit As Integer
    Private useStretchMethod As Integer
    ''' <summary>
    ''' Help window opened by MenuHelp_Click; opening a file closes it.
    ''' </summary>
    Private hlp As FormHelp
    ''' <summary>
    ''' Localized words for the title's page text, read as page 2 of 5 pages.
    ''' </summary>
    Private txt_p As String
    Private txt_of As String
    Private txt_pp As String
    ''' <summary>
    ''' Directories read from the registry on load: lastdir seeds the open dialog, lastdirPDF the
    ''' save dialog.
    ''' </summary>
    Private lastdir As String
    Private lastdirPDF As String
    ''' <summary>
    ''' 1 while the strip holds thumbnails around the shown page; clearthumbs sets it to 0, and
    ''' openpage moves the marker only while it is 1.
    ''' </summary>
    Private thumbsshown As Integer
    ''' <summary>
    ''' Top edges for Marker: one under the row of mode buttons for actual, fit and width, one under
    ''' the zoom buttons.
    ''' </summary>
    Private markertop1 As Integer
    Private markertop2 As Integer
    ''' <summary>
    ''' Above 0, menu, button and tooltip texts come from rm; at 0 the designer texts stay and the
    ''' welcome text is built in fixed English.
    ''' </summary>
    Private culturecode As Integer = 0
    ''' <summary>
    ''' Resource strings for titles, messages, labels and page words, read from the executing
    ''' assembly.
    ''' </summary>
    Private rm As New System.Resources.ResourceManager("WindowsApplication2.English", System.Reflection.Assembly.GetExecutingAssembly())
    Private Declare Function rastill_tiff2pdf Lib "rastill" (ByVal pdfname As String, ByVal n As Integer, ByVal tiffname As String, ByVal m As Integer, ByVal rgb As Integer) As Integer

    ''' <summary>
    ''' Opens the command-line file on the first activation, once the form and its controls are laid
    ''' out, and clears cmd so later activations do not reopen it. DoEvents lets the window repaint
    ''' before the viewport rectangle is drawn again on the navigator.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        On Error Resume Next
        If currentfile = "" And cmd <> "" Then
            recentfile_off = 0
            openfile2(cmd)
            cmd = ""
        End If
        System.Windows.Forms.Application.DoEvents()
        If sq = 0 Then Exit Sub
        g.DrawRectangle(P, R)
    End Sub

    ''' <summary>
    ''' Saves the recent list, sizing mode, thumbnail setting and the last open and save directories
    ''' to the current user's settings key, then releases the graphics objects and the image.
    ''' </summary>
    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        On Error Resume Next
        Dim a, listfiles As String
        Dim i As Integer
        Dim keyHKCU As Microsoft.Win32.RegistryKey
        ' Each entry is followed by *, e.g. two files give a*b*; Form1_Load depends on that
        ' trailing separator when it reads the list back.
        For i = 1 To ListRecentFiles.Items.Count
            listfiles = listfiles & ListRecentFiles.Items(i - 1) & "*"
        Next i

        ' If the key is absent it is created here and opened again below with write access before
        ' any value is set.
        keyHKCU = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\Imagistik\Settings", True)
        If keyHKCU Is Nothing Then
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Daldanor Inc\Imagistik\Settings")
        End If
        keyHKCU.Close()

        System.Windows.Forms.Application.DoEvents()

        keyHKCU = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\Imagistik\Settings", True)
        keyHKCU.SetValue("LastFiles", listfiles)
        keyHKCU.SetValue("SizeMode", CStr(zz_mode))
        keyHKCU.SetValue("EnableThumbs", CStr(MenuEnableThumbs.Checked))
        ' Reversing the path, cutting through the first backslash and reversing back keeps only
        ' the directory: C:\scans\a.tif becomes C:\scans. With several files chosen, FileName
        ' holds the first of them.
        a = OpenFileDialog1.FileName
        a = StrReverse(a)
        a = Mid(a, a.IndexOf("\") + 2)
        a = StrReverse(a)
        ' A cancelled or unused open dialog leaves an empty name, which keeps the stored directory.
        If a <> "" Then
            keyHKCU.SetValue("LastDirectory", a)
        End If
        a = SaveFileDialog1.FileName
        a = StrReverse(a)
        a = Mid(a, a.IndexOf("\") + 2)
        a = StrReverse(a)
        ' A PDF saved in a drive root leaves only C: with no backslash, and a blank name leaves
        ' nothing, so neither overwrites the stored PDF directory.
        If a.IndexOf("\") > 0 Then
            keyHKCU.SetValue("LastDirectoryPDF", a)
        End If
        keyHKCU.Close()

        ' The drawing surface, image, recent list and pen are released only after their values
        ' have been written.
        g.Dispose()
        img.Dispose()
        ListRecentFiles.Dispose()
        P.Dispose()
    End Sub

    ''' <summary>
    ''' Lays the form over the primary screen, restores settings from the registry, checks a stored
    ''' licence entry, places the strip slots, view panel and scroll bars from the screen size, and
    ''' fills the welcome text before any file is open.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        appname = rm.GetString("Title")
        screenwidth = Screen.PrimaryScreen.Bounds.Width
        screenheight = Screen.PrimaryScreen.Bounds.Height
        ' Command() returns the whole argument string unsplit, so a single path is expected. A path
        ' with spaces comes in quotes, and they are dropped.
        cmd = Replace(Command(), """", "")

        ' The window covers the screen except 30 pixels at the bottom; the navigator box is 146
        ' pixels square so a 144-pixel thumbnail fits inside it.
        Me.Top = 0
        Me.Left = 0
        Me.Width = screenwidth
        Me.Height = screenheight - 30
        PictureBox1.Width = 146
        PictureBox1.Height = 146

        ' g is created once here and drawn on for the rest of the session.
        g = PictureBox1.CreateGraphics
        P = New Pen(Color.Blue, 2)
        ' Multiselect lets one dialog fill ListNextPrior with several files.
        OpenFileDialog1.Multiselect = True
        ListRecentFiles = New ListBox
        ListNextPrior = New ListBox
        ' Sorting means Next and Prior move through the files alphabetically, not in the order
        ' they were clicked.
        ListNextPrior.Sorted = True

        On Error Resume Next
        Me.Text = appname
        Dim tmp As String
        Dim recents() As String
        Dim i As Integer
        Dim L As Size
        Dim keyHKCU As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Daldanor Inc\Imagistik\Settings", True)
        tmp = keyHKCU.GetValue("LastFiles")
        licensee = keyHKCU.GetValue("Lic")
        If tmp <> "" Then recents = tmp.Split("*")
        ' The stored list ends with *, so Split leaves an empty last element that the loop stops
        ' before: a*b* splits into three elements and i runs 0 to 1. Entry 0, the oldest, fills
        ' MenuRecent5 and entry 4 fills MenuRecent1.
        For i = 0 To UBound(recents) - 1
            Select Case i
                Case 0 : MenuRecent5.Text = recents(i) : MenuRecent5.Visible = True : MenuItem13.Visible = True : ListRecentFiles.Items.Add(recents(i))
                Case 1 : MenuRecent4.Text = recents(i) : MenuRecent4.Visible = True : ListRecentFiles.Items.Add(recents(i))
                Case 2 : MenuRecent3.Text = recents(i) : MenuRecent3.Visible = True : ListRecentFiles.Items.Add(recents(i))
                Case 3 : MenuRecent2.Text = recents(i) : MenuRecent2.Visible = True : ListRecentFiles.Items.Add(recents(i))
                Case 4 : MenuRecent1.Text = recents(i) : MenuRecent1.Visible = True : ListRecentFiles.Items.Add(recents(i))
            End Select
        Next i

        ' Only modes 3 and 4 are restored as such; any other stored value checks Actual size while
        ' zz_mode keeps the stored number.
        zz_mode = Val(keyHKCU.GetValue("SizeMode"))
        If zz_mode = 3 Then
            MenuWidth.Checked = True : Marker.Left = ButtonWidth.Left
        ElseIf zz_mode = 4 Then
            MenuFit.Checked = True : Marker.Left = ButtonFit.Left
        Else
            MenuActual.Checked = True : Marker.Left = ButtonActual.Left
        End If

        ' Thumbnails default to on and are turned off only by a stored value of False in any
        ' letter case.
        MenuEnableThumbs.Checked = True
        Dim a As String = keyHKCU.GetValue("EnableThumbs")
        Select Case a.ToString
            Case ""
                MenuEnableThumbs.Checked = True
            Case Else
                If a.ToUpper = "FALSE" Then MenuEnableThumbs.Checked = False
        End Select

        ' lastdir seeds the open dialog now; lastdirPDF is applied later when the save dialog
        ' opens.
        lastdir = keyHKCU.GetValue("LastDirectory")
        OpenFileDialog1.InitialDirectory = lastdir
        lastdirPDF = keyHKCU.GetValue("LastDirectoryPDF")

        keyHKCU.Close()

        ' A stored entry is read as name|number. The name, lowercased, must have at least 6
        ' characters, and the number must equal a checksum built from character codes of the name
        ' and its length; either failure shows msg2 and ends the program. Afterwards only the name
        ' part is kept for display.
        If Trim(licensee) <> "" Then
            licensee = licensee & " | "
            Dim arlic() As Object
            arlic = licensee.Split("|")
            If Trim(arlic(0)) <> "" Then
                Dim allstring As String
                Dim sum1, sum2, sum3 As Integer
                Dim full As Long
                Dim proof As Integer

                allstring = arlic(0)
                allstring = allstring.ToLower
                proof = allstring.Length
                If proof < 6 Then
                    MsgBox(rm.GetString("msg2"), MsgBoxStyle.OKOnly, rm.GetString("Title"))
                    End
                End If

                sum1 = Asc(Mid(allstring, 1, 1)) : sum2 = Asc(Mid(allstring, 1, 3)) : sum3 = Asc(Mid(allstring, 1, 6))
                full = sum1 * sum1 + sum2 * sum2 + sum3 * sum3 + sum1 * sum3
                full = full * full
                full = full + sum1 + sum2 + sum3 + proof
                If full <> arlic(1) Then
                    MsgBox(rm.GetString("msg2"), MsgBoxStyle.OKOnly, rm.GetString("Title"))
                    End
                End If
            End If
            licensee = arlic(0)

        End If

        ' Thumbnails are 120 pixels square on screens wider than 1000 and 92 otherwise. The slots
        ' stack down the strip, e.g. at 120 their tops are 46, 170, 294, 416 and 540.
        Dim pos As Integer
        If screenwidth > 1000 Then pos = 120 Else pos = 92
        p1 = New Point(6, 46)
        p2 = New Point(6, 50 + pos)
        p3 = New Point(6, 54 + pos + pos)
        p4 = New Point(6, 56 + pos + pos + pos)
        p5 = New Point(6, 60 + pos + pos + pos + pos)
        ' x = 600 lies past the right edge of the strip, which is pos plus 33 wide, so a box moved
        ' there is out of view.
        p999 = New Point(600, 1)

        L = New Size(pos, pos)
        Page1.Size = L
        Page2.Size = L
        Page3.Size = L
        Page4.Size = L
        Page5.Size = L

        Page1.Location = p1
        Page2.Location = p2
        Page3.Location = p3
        Page4.Location = p4
        Page5.Location = p5

        ' The marker is as tall as a thumbnail and sits one pixel left of the slots.
        marker2.Height = L.Height
        marker2.Left = Page1.Left - 1

        GroupBoxThumbnails.Top = 0
        ButtonThumbnails.Top = 14
        ButtonThumbnails.Left = 6
        ' The strip ends 6 pixels below the fifth slot, e.g. 540 + 120 + 6 = 666, and its scroll
        ' bar runs from the top of the first slot to the bottom of the fifth.
        GroupBoxThumbnails.Height = Page5.Top + pos + 6
        VScrollBar3.Top = Page1.Top
        VScrollBar3.Left = Page1.Left + pos + 3
        VScrollBar3.Height = Page5.Top + pos - Page1.Top

        GroupBoxThumbnails.Width = pos + 33
        ' The strip hugs the right edge: on a 1280-pixel screen it is 153 wide and starts at 1115.
        GroupBoxThumbnails.Left = screenwidth - GroupBoxThumbnails.Width - 12
        ButtonDisableThumbs.Left = GroupBoxThumbnails.Left + 63
        ButtonDisableThumbs.Top = GroupBoxThumbnails.Top + 14

        Panel1.Top = 6
        Panel1.Left = 161
        ' The view panel fills the space left of the strip but is kept no wider than it is tall:
        ' on a 1280 by 1024 screen, 935 by 916 becomes 916 by 916. These w and h feed the fit
        ' modes and the navigator rectangle.
        w = GroupBoxThumbnails.Left - 180
        h = screenheight - 108
        If w > h Then w = h
        Panel1.Width = w
        Panel1.Height = h

        TextUtility.Top = -30

        markertop1 = ButtonWidth.Top + ButtonWidth.Height
        markertop2 = ButtonZoomIn.Top + ButtonZoomIn.Height
        Marker.Top = markertop1
        Marker.Visible = True

        ' The strip is cut to the panel height plus 6 when its bottom would come within 30 pixels
        ' of the panel's bottom or run more than 6 past it.
        If Panel1.Height - GroupBoxThumbnails.Height < 30 Then
            GroupBoxThumbnails.Height = Panel1.Height + 6
        End If
        If GroupBoxThumbnails.Height - Panel1.Height > 6 Then
            GroupBoxThumbnails.Height = Panel1.Height + 6
        End If

        ' The view scroll bars sit along the panel's bottom and right edges and stay hidden until
        ' a page is larger than the panel.
        HScrollBar2.Left = Panel1.Left
        HScrollBar2.Top = Panel1.Top + Panel1.Height
        HScrollBar2.Width = Panel1.Width
        VScrollBar2.Left = Panel1.Left + Panel1.Width
        VScrollBar2.Top = Panel1.Top
        VScrollBar2.Height = Panel1.Height

        HScrollBar2.Visible = False
        VScrollBar2.Visible = False
        GroupBoxThumbnails.Enabled = True
        ButtonThumbs.Visible = False
        ButtonThumbs.Left = GroupBoxThumbnails.Left
        ButtonThumbs.Top = GroupBoxThumbnails.Top + 8

        RichTextBoxAd.Width = Panel1.Width - RichTextBoxAd.Left
        RichTextBoxAd.Height = Panel1.Height - RichTextBoxAd.Height

        If culturecode > 0 Then
            MenuFile.Text = rm.GetString("MenuFile")

            MenuOpen.Text = rm.GetString("MenuOpen") & "..."
            MenuNext.Text = rm.GetString("MenuNext")
            MenuPrior.Text = rm.GetString("MenuPrior")
            MenuPrint.Text = rm.GetString("MenuPrint") & "..."
            MenuPDF.Text = rm.GetString("MenuPDF") & "..."
            MenuEmail.Text = rm.GetString("MenuEmail") & "..."
            MenuExit.Text = rm.GetString("MenuExit")

            MenuView.Text = rm.GetString("MenuView")
            MenuRotate90.Text = rm.GetString("MenuRotate90")
            MenuRotate270.Text = rm.GetString("MenuRotate270")
            MenuActual.Text = rm.GetString("MenuActual")
            MenuFit.Text = rm.GetString("MenuFit")
            MenuWidth.Text = rm.GetString("MenuWidth")
            MenuZoomIn.Text = rm.GetString("MenuZoomIn")
            MenuZoomOut.Text = rm.GetString("MenuZoomOut")
            MenuInfo.Text = rm.GetString("MenuInfo") & "..."

            MenuPages.Text = rm.GetString("MenuPages")
            MenuFirstPage.Text = rm.GetString("MenuFirstPage")
            MenuPriorPage.Text = rm.GetString("MenuPriorPage")
            MenuNextPage.Text = rm.GetString("MenuNextPage")
            MenuLastPage.Text = rm.GetString("MenuLastPage")
            MenuSelectPage.Text = rm.GetString("MenuSelectPage") & "..."
            MenuEnableThumbs.Text = rm.GetString("MenuEnableThumbs")

            MenuHelpMain.Text = rm.GetString("MenuHelpMain")
            MenuHelp.Text = rm.GetString("MenuHelp") & "..."
            MenuAbout.Text = rm.GetString("MenuAbout") & "..."

            Label1.Text = rm.GetString("Label1")
            Label2.Text = rm.GetString("Label2")
            GroupBoxPages.Text = rm.GetString("GroupBoxPages")
            ButtonDisableThumbs.Text = rm.GetString("ButtonDisableThumbs")
            ButtonThumbnails.Text = rm.GetString("ButtonThumbnails")
            ButtonThumbs.Text = rm.GetString("ButtonThumbs")

            ' Each tooltip appends its keyboard shortcut in brackets to the localized text.
            ToolTip1.SetToolTip(ButtonOpen, rm.GetString("buttonOpentooltip") & " (Ctrl+O)")
            ToolTip1.SetToolTip(ButtonPrior, rm.GetString("buttonPriortooltip") & " (F4)")
            ToolTip1.SetToolTip(ButtonNext, rm.GetString("buttonNexttooltip") & " (F5)")
            ToolTip1.SetToolTip(ButtonPrint, rm.GetString("buttonPrinttooltip") & " (Ctrl+P)")
            ToolTip1.SetToolTip(ButtonPDF, rm.GetString("buttonPDFtooltip") & " (Ctrl+O)")
            ToolTip1.SetToolTip(ButtonWidth, rm.GetString("buttonWidthtooltip") & " (Ctrl+W)")
            ToolTip1.SetToolTip(ButtonFit, rm.GetString("buttonFittooltip") & " (Ctrl+F)")
            ToolTip1.SetToolTip(ButtonActual, rm.GetString("buttonActualtooltip") & " (Ctrl+A)")
            ToolTip1.SetToolTip(ButtonZoomIn, rm.GetString("buttonZoomIntooltip") & " (F3)")
            ToolTip1.SetToolTip(ButtonZoomOut, rm.GetString("buttonZoomOuttooltip") & " (F2)")
            ToolTip1.SetToolTip(ButtonRotate90, rm.GetString("buttonRotate90tooltip") & " (F8)")
            ToolTip1.SetToolTip(ButtonRotate270, rm.GetString("buttonRotate270tooltip") & " (F7)")

            ' The welcome text is built as RTF: a title line in the first colour, the version, the
            ' licence name when one is stored, then resource paragraphs and four bulleted lines;
            ' the final brace closes the document.
            Dim txt As String
            txt = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Arial;}}" & _
            "{\colortbl ;\red0\green128\blue128;\red0\green0\blue0;} \viewkind4\uc1\pard\f0\fs20\pard " & _
            "\fs30 \cf1 \par " & rm.GetString("Title") & " ™   \cf2 \fs20 \par \par "
            txt = txt & rm.GetString("About4") & " " & Application.ProductVersion & " \i0 \par\par "
            If licensee <> "" Then
                txt = txt & rm.GetString("About3") & " " & licensee & " \par "
            End If
            txt = txt & rm.GetString("intro1") & " \par "
            txt = txt & rm.GetString("intro2") & " \par \par "
            txt = txt & rm.GetString("intro3") & " \par \par "
            txt = txt & "{\pntext\f1\'95\tab}" & rm.GetString("intro4") & " \par "
            txt = txt & "{\pntext\f1\'95\tab}" & rm.GetString("intro5") & " \par "
            txt = txt & "{\pntext\f1\'95\tab}" & rm.GetString("intro6") & " \par "
            txt = txt & "{\pntext\f1\'95\tab}" & rm.GetString("intro7") & " \par \par "
            txt = txt & rm.GetString("intro1") & " \par \par "

            txt = txt & "}"

            RichTextBoxAd.Rtf = txt
        Else
            ' Same layout as the localized branch, with fixed English paragraphs.
            Dim s As String
            s = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fcharset0 Arial;}}" & _
            "{\colortbl ;\red0\green128\blue128;\red0\green0\blue0;} \viewkind4\uc1\pard\f0\fs20\pard " & _
            "\fs30 \cf1 \par Imagistik Image Viewer ™   \cf2 \fs20 \par \par"
            s = s & "\i Version " & Application.ProductVersion & " \i0 \par\par "
            If licensee <> "" Then
                s = s & "Licensed to " & licensee & " \par "
            End If
            s = s & "For information about Imagistik please visit www.viewer-product.example \par "
            s = s & "For technical support questions (FAQs) please visit www.viewer-product.example/faq.html  \par \par "
            s = s & "Other products of Example Software Inc:  \par \par "
            s = s & "{\pntext\f1\'95\tab} Powerful graphics utilities with support for multipage TIFF files \par "
            s = s & "{\pntext\f1\'95\tab} Document imaging software, scanning software \par "
            s = s & "{\pntext\f1\'95\tab} High performance TIFF drivers (create TIFF from any printable Windows document) \par "
            s = s & "{\pntext\f1\'95\tab} Image Viewer, scanning software, deed plotters, etc. \par \par "
            s = s & "For information and free trial downloads please visit www.software-maker.example \par \par "
            s = s & "Low prices for small print runs of high-quality, scratch resistant, smudge-free photorealistic  \par "
            s = s & "\cf1 CD printing\cf2.   Examples: $19.50 for 5 CDs, $65.00 for 20 CDs, no setup fee. \par "
            s = s & "For current information and prices please logon to www.cd-printing.example \par \par "

            s = s & "}"

            RichTextBoxAd.Rtf = s

        End If

        ' Page words used by openpage and openfile2 when they write the window title.
        txt_p = rm.GetString("Page_page")
        txt_of = rm.GetString("Page_of")
        txt_pp = rm.GetString("Page_pages")

    End Sub

    ''' <summary>
    ''' Shows the open dialog for any file type, fills ListNextPrior with each chosen file and opens
    ''' the first in sorted order. A blank file name after the dialog means it was cancelled, and
    ''' the view stays as it was.
    ''' </summary>
    Private Sub openfile()
        On Error Resume Next

        RichTextBoxAd.Visible = False
        hlp.Close()
        Me.OpenFileDialog1.FileName = ""
        Me.OpenFileDialog1.Title = rm.GetString("MenuOpen")
        Me.OpenFileDialog1.Filter = rm.GetString("txtAll") & " " & rm.GetString("txtFiles") & " (*.*)|*.*"
        OpenFileDialog1.ShowDialog()
        recentfile_off = 0

        If Me.OpenFileDialog1.FileName <> "" Then
            ListNextPrior.Items.Clear()
            Dim s As String
            For Each s In OpenFileDialog1.FileNames
                ListNextPrior.Items.Add(s)
            Next
            ' openfile2 runs before the Next and Prior controls are set because it enables both
            ' itself; setting them afterwards leaves them on only for a selection of two or more
            ' files.
            result = openfile2(ListNextPrior.Items(0))
            If result = 0 Then currentnextprior = 0

            If ListNextPrior.Items.Count > 1 Then
                ButtonNext.Enabled = True
                ButtonPrior.Enabled = True
                MenuNext.Enabled = True
                MenuPrior.Enabled = True
            Else
                ButtonNext.Enabled = False
                ButtonPrior.Enabled = False
                MenuNext.Enabled = False
                MenuPrior.Enabled = False
            End If
        Else
            Exit Sub
        End If

        ' Clearing the initial directory after an open means the stored directory seeds dialogs
        ' only until the first file has been chosen.
        OpenFileDialog1.InitialDirectory = ""

    End Sub

    ''' <summary>
    ''' Shows page pagenr, zero-based, of the open file: selects the frame, reads its resolution and
    ''' size, resets rotation and scroll position, resizes the view with size_it, and updates the
    ''' title and the strip marker. A number outside 0 to nrpages leaves everything unchanged.
    ''' </summary>
    Private Function openpage(ByVal pagenr As Integer)

        On Error Resume Next
        If pagenr < 0 Or pagenr > nrpages Then Exit Function
        currentpage = pagenr
        rotatevar = 0
        isrotated = 0
        ' Frames of one file can differ in resolution and size, so both are read again for each
        ' page.
        img.SelectActiveFrame(oFDimension, pagenr)
        rez_x = img.HorizontalResolution / 100
        rez_y = img.VerticalResolution / 100
        If rez_x < 0.02 Then rez_x = 1
        If rez_y < 0.02 Then rez_y = 1
        rez_r = rez_x / rez_y
        img_w = img.Width
        img_h = img.Height

        ' size_it rebuilds both images from the new frame and sets sizes, rectangle and scroll
        ' ranges; the scroll values are zeroed afterwards because the page is shown from its
        ' top-left corner.
        result = size_it()
        VScrollBar2.Value = 0
        HScrollBar2.Value = 0

        ' The title shows the page 1-based, so index 2 with nrpages 4 reads page 3 of 5 pages.
        Me.Text = appname & "  " & currentfile & "  (" & txt_p & " " & CStr(pagenr + 1) & " " & txt_of & " " & CStr(nrpages + 1) & " " & txt_pp & ")"

        If GroupBoxThumbnails.Enabled And GroupBoxThumbnails.Visible And thumbsshown = 1 Then
            ' The marker slot is the page minus the first page shown in the strip, so it runs from
            ' 0 to 4. A page outside the strip leaves the marker where it was. Slots are found by
            ' position, since a one-page scroll moves the thumbnails between them.
            If pagenr - VScrollBar3.Value = 0 Then marker2.Top = p1.Y
            If pagenr - VScrollBar3.Value = 1 Then marker2.Top = p2.Y
            If pagenr - VScrollBar3.Value = 2 Then marker2.Top = p3.Y
            If pagenr - VScrollBar3.Value = 3 Then marker2.Top = p4.Y
            If pagenr - VScrollBar3.Value = 4 Then marker2.Top = p5.Y
            marker2.Visible = True
        End If


    End Function

    ''' <summary>
    ''' Loads a file and makes it the shown image. An unreadable file shows msg3; TIFF files with
    ''' LZW compression and GIF files are refused with a message while the previous image stays. On
    ''' success it resets page, rotation and scroll state, sizes the view, counts pages, shows the
    ''' page controls and strip for multipage files, and updates the recent list unless
    ''' recentfile_off is 1.
    ''' </summary>
    Private Function openfile2(ByVal filename As String)

        ' A refused file gives the shown image back, so the view and its state stay together.
        Dim shownimg As Image = img

        On Error Resume Next
        Err.Clear()
        ' If FromFile throws, the assignment does not happen, so img still refers to the shown
        ' image when the message appears.
        img = Image.FromFile(filename)
        If Err.Number <> 0 Then
            MsgBox(rm.GetString("msg3") & "  (" & filename & ")", MsgBoxStyle.OKOnly, rm.GetString("Title"))
            Exit Function
        End If

        display2fit = 0
        useStretchMethod = 0

        '' FOR JPEGs ----------------------------------

        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg) Then
            ' JPEGs are shown stretched from the full image, and zz_mode 1 makes get_zz switch to
            ' fit-page for this first sizing.
            display2fit = 1
            useStretchMethod = 1
            zz_mode = 1
        End If

        '--------------------------------------------- FOR tifs; LZW;

        Dim i As Integer
        ' Property 259 is the TIFF Compression tag; its value comes as little-endian bytes, so
        ' BitConverter.ToString reads a value of 5 as 05-00.
        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
            Dim propitem() As System.Drawing.Imaging.PropertyItem
            propitem = img.PropertyItems


            For i = 0 To propitem.Length - 1
                If propitem(i).Id = 259 Then
                    Dim compression As String
                    compression = System.BitConverter.ToString(propitem(i).Value)

                    If compression <> "" Then

                        If compression = "05-00" Then

                            MsgBox("TIFF with LZW compression is disabled.  Will be enabled when LZW patent expires in June 2003.", MsgBoxStyle.OKOnly, rm.GetString("Title"))
                            img = shownimg
                            Exit Function
                        End If

                    End If

                End If
            Next i

        End If


        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Gif) Then
            MsgBox("GIF with LZW compression is disabled.  Will be enabled when LZW patent expires in June 2003.", MsgBoxStyle.OKOnly, rm.GetString("Title"))
            img = shownimg
            Exit Function
        End If

        ' Panels are hidden only after the file has passed every check, so a refused file leaves
        ' the current view untouched.
        RichTextBoxAd.Visible = False
        GroupBoxPages.Visible = False
        GroupBoxThumbnails.Visible = False
        ButtonDisableThumbs.Visible = False

        ' currentfile changes only here, so after a refusal the title and the email command still
        ' refer to the shown file.
        currentfile = filename
        ' The image shown so far is released, so its file is not kept open.
        shownimg.Dispose()

        '------------------------------------------------

        MenuPrint.Enabled = True
        ' Viewing, printing and export controls turn on with a successful open; Next and Prior are
        ' switched on too, and openfile narrows them afterwards.
        MenuPDF.Enabled = True
        MenuView.Enabled = True
        ButtonPrint.Enabled = True
        ButtonNext.Enabled = True
        ButtonPrior.Enabled = True
        ButtonActual.Enabled = True
        ButtonFit.Enabled = True
        ButtonWidth.Enabled = True
        ButtonZoomIn.Enabled = True
        ButtonZoomOut.Enabled = True
        ButtonRotate90.Enabled = True
        ButtonRotate270.Enabled = True
        ButtonPDF.Enabled = True

        ' State from the previous file is reset before sizing, since the sizing routines read
        ' isrotated and set the scroll ranges from zero.
        currentpage = 0
        rotatevar = 0
        isrotated = 0
        VScrollBar2.Value = 0
        HScrollBar2.Value = 0

        ' Same resolution rule as openpage: below 0.02 per axis counts as 1, the same as 100 dpi.
        rez_x = img.HorizontalResolution / 100
        rez_y = img.VerticalResolution / 100

        If rez_x < 0.02 Then rez_x = 1
        If rez_y < 0.02 Then rez_y = 1
        rez_r = rez_x / rez_y

        img_w = img.Width
        img_h = img.Height

        ' The view box stays hidden while size_initial builds the image at its unzoomed size and
        ' size_it_zoom stretches it for the current mode, so only the final size is shown.
        PictureBox2.Visible = False

        result = size_initial()
        result = size_it_zoom()
        PictureBox2.Visible = True
        ' Frame dimension and page count are read after sizing, which works on the first frame
        ' that FromFile leaves active.
        oFDimension = New System.Drawing.Imaging.FrameDimension(img.FrameDimensionsList(0))
        nrpages = img.GetFrameCount(oFDimension) - 1

        ' The new path goes to the end of the recent list, an earlier copy of it is removed, and
        ' then the oldest entry is dropped once the list holds more than four; at most one entry
        ' is dropped per open.
        If recentfile_off = 0 Then
            ListRecentFiles.Items.Add(filename)
            If ListRecentFiles.Items.Count > 1 Then
                For i = 0 To ListRecentFiles.Items.Count - 2
                    If CStr(ListRecentFiles.Items(i)) = CStr(ListRecentFiles.Items(ListRecentFiles.Items.Count - 1)) Then
                        ListRecentFiles.Items.Remove(ListRecentFiles.Items(i))
                        Exit For
                    End If
                Next i
            End If

            If ListRecentFiles.Items.Count > 4 Then
                ListRecentFiles.Items.Remove(ListRecentFiles.Items(0))
            End If

        End If

        ' For two or more pages the combo box lists 1 to nrpages + 1 and, with thumbnails enabled,
        ' the strip is built from page 0; with them disabled only the button that brings them back
        ' appears.
        If nrpages > 0 Then
            Me.Text = appname & "  " & filename & " (" & txt_p & " 1 " & txt_of & " " & CStr(nrpages + 1) & " " & txt_pp & ")"
            ComboBoxPages.Items.Clear()
            For i = 1 To nrpages + 1
                ComboBoxPages.Items.Add(i)
            Next i
            ' Setting the text to 1 selects the first item, so ComboBoxPages_SelectedIndexChanged
            ' runs and sets the page buttons for page 1.
            ComboBoxPages.Text = 1
            marker2.Visible = False
            Page1.Enabled = True
            Page2.Enabled = True
            Page3.Enabled = True
            Page4.Enabled = True
            Page5.Enabled = True
            MenuPages.Enabled = True
            If MenuEnableThumbs.Checked Then
                GroupBoxThumbnails.Visible = True
                ButtonDisableThumbs.Visible = True
                createthumbnails(0)
                ButtonThumbs.Visible = False
            Else
                ButtonThumbs.Visible = True
            End If
            GroupBoxPages.Visible = True
        Else
            ' A single page shows just the file name and hides the page group, the strip and both
            ' strip buttons.
            Me.Text = appname & "  " & filename
            GroupBoxPages.Visible = False
            GroupBoxThumbnails.Visible = False
            ButtonThumbs.Visible = False
            ButtonDisableThumbs.Visible = False
            MenuPages.Enabled = False
        End If

        System.Windows.Forms.Application.DoEvents()

        On Error Resume Next
        ' The menu is filled from the list with the oldest entry in MenuRecent5; menu items past
        ' the list's length keep the text they had.
        For i = 0 To ListRecentFiles.Items.Count - 1
            If i = 0 Then MenuRecent5.Text = ListRecentFiles.Items(i) : MenuRecent5.Visible = True : MenuItem13.Visible = True
            If i = 1 Then MenuRecent4.Text = ListRecentFiles.Items(i) : MenuRecent4.Visible = True
            If i = 2 Then MenuRecent3.Text = ListRecentFiles.Items(i) : MenuRecent3.Visible = True
            If i = 3 Then MenuRecent2.Text = ListRecentFiles.Items(i) : MenuRecent2.Visible = True
            If i = 4 Then MenuRecent1.Text = ListRecentFiles.Items(i) : MenuRecent1.Visible = True
        Next i

    End Function

    ''' <summary>
    ''' Sizes the view for the current frame from scratch: resolves zz, computes the shown size and
    ''' the navigator thumbnail and rectangle, rebuilds both images from img and sets the scroll
    ''' ranges. Rotation is not applied, and openpage resets isrotated before calling it.
    ''' </summary>
    Private Function size_it()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        rotatevar = 0

        get_zz()
        If zz = 0 Or zz < 0 Then zz = 1

        ' e.g. 2550 by 3300 pixels at 300 dpi with zz 1 gives 850 by 1100.
        ww = img_w / rez_x * zz
        hh = img_h / rez_y * zz

        ' The page's longer side maps to 144 navigator pixels, and sq is the panel width measured
        ' in those pixels: 850 by 1100 in a 916 panel gives a 111 by 144 thumbnail and sq = 144 *
        ' 916 / 1100 = 120.
        If ww > hh Then
            thumb_w = 144
            thumb_h = 144 / ww * hh
            sq = 144 * (Panel1.Width / ww)
        Else
            thumb_w = 144 / hh * ww
            thumb_h = 144
            sq = 144 * (Panel1.Width / hh)
        End If

        ' A panel taller than wide gets a proportionally taller rectangle; with the square panel
        ' set on load both sides stay sq.
        If h > w Then
            sq1 = sq
            sq2 = sq * h / w
        Else
            sq1 = sq
            sq2 = sq
        End If

        ' If the rectangle covers the whole thumbnail the page fits and sq becomes 0. Otherwise
        ' each side is capped one pixel under the thumbnail: 120 against a width of 111 becomes
        ' 110, while 120 against a height of 144 stays.
        If sq1 >= thumb_w And sq2 >= thumb_h Then sq = 0
        If sq1 > thumb_w Then sq1 = thumb_w - 1
        If sq2 > thumb_h Then sq2 = thumb_h - 1

        PictureBox2.Width = ww
        PictureBox2.Height = hh

        ' JPEGs are stretched from the full image; other formats get a copy resized to exactly ww
        ' by hh.
        If display2fit = 1 Then
            PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox2.Image = img
        Else
            PictureBox2.SizeMode = PictureBoxSizeMode.Normal
            PictureBox2.Image = img.GetThumbnailImage(ww, hh, Nothing, Nothing)
        End If

        ' Recomputed for the new sizes: 850 / 111 and 1100 / 144, both about 7.6.
        rat = PictureBox2.Width / thumb_w
        rat2 = PictureBox2.Height / thumb_h

        xx2 = 0 : yy2 = 0
        PictureBox2.Left = 0 : PictureBox2.Top = 0

        ' A scroll bar appears only when the page overflows the panel. LargeChange is a fifth of
        ' the overflow and Maximum adds it back, so the highest value a user can reach is the
        ' overflow plus one: 1100 - 916 = 184 gives a step of 37, Maximum 221 and a top value of
        ' 185.
        Dim s As Integer
        If PictureBox2.Width > Panel1.Width Then
            s = (PictureBox2.Width - Panel1.Width) / 5
            HScrollBar2.Visible = True
            HScrollBar2.LargeChange = s
            HScrollBar2.Maximum = PictureBox2.Width - Panel1.Width + s
        Else
            HScrollBar2.Visible = False
        End If

        Dim s2 As Integer
        If PictureBox2.Height > Panel1.Height Then
            s2 = (PictureBox2.Height - Panel1.Height) / 5
            VScrollBar2.Visible = True
            VScrollBar2.LargeChange = s2
            VScrollBar2.Maximum = PictureBox2.Height - Panel1.Height + s2
        Else
            VScrollBar2.Visible = False
        End If

        ' The navigator image is rebuilt from img here, which drops any earlier rotation of it.
        PictureBox1.Image = img.GetThumbnailImage(thumb_w, thumb_h, Nothing, Nothing)
        System.Windows.Forms.Application.DoEvents()
        Me.Cursor = Cursors.Default
        ' The rectangle starts at the top-left corner to match the scroll values that the caller
        ' sets to 0.
        If sq = 0 Then Exit Function
        R = New Rectangle(1, 1, sq1, sq2)
        g.DrawRectangle(P, R)

    End Function

    ''' <summary>
    ''' Shows the current frame at its unzoomed 100-pixels-per-inch size and makes a 144 by 144
    ''' navigator image with both scroll bars hidden; openfile2 calls it just before size_it_zoom,
    ''' which works from these two images instead of img.
    ''' </summary>
    Public Function size_initial()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor

        ww = img_w / rez_x
        hh = img_h / rez_y

        PictureBox2.Width = ww
        PictureBox2.Height = hh

        If display2fit = 1 Then
            PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage
            PictureBox2.Image = img
        Else
            PictureBox2.SizeMode = PictureBoxSizeMode.Normal
            PictureBox2.Image = img.GetThumbnailImage(ww, hh, Nothing, Nothing)
        End If


        PictureBox2.Left = 0 : PictureBox2.Top = 0

        HScrollBar2.Visible = False
        VScrollBar2.Visible = False

        ' This square copy is only a source: size_it_zoom rescales it to the navigator proportions
        ' of the page.
        PictureBox1.Image = img.GetThumbnailImage(144, 144, Nothing, Nothing)

        Me.Cursor = Cursors.Default

    End Function

    ''' <summary>
    ''' Resizes the view after a zoom or mode change without going back to img: the navigator image
    ''' is rescaled from its current copy and the view box is stretched to the new size, so a
    ''' rotation already applied to both images is kept.
    ''' </summary>
    Public Function size_it_zoom()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        rotatevar = 0

        get_zz()
        If zz = 0 Or zz < 0 Then zz = 1

        ' A turned page takes its shown width from the pixel height and its height from the pixel
        ' width.
        If isrotated = 1 Then
            hh = img_w / rez_x * zz
            ww = img_h / rez_y * zz
        Else
            ww = img_w / rez_x * zz
            hh = img_h / rez_y * zz
        End If

        If ww > hh Then
            thumb_w = 144
            thumb_h = 144 / ww * hh
            sq = 144 * (Panel1.Width / ww)
        Else
            thumb_w = 144 / hh * ww
            thumb_h = 144
            sq = 144 * (Panel1.Width / hh)
        End If

        If h > w Then
            sq1 = sq
            sq2 = sq * h / w
        Else
            sq1 = sq
            sq2 = sq
        End If

        If sq1 >= thumb_w And sq2 >= thumb_h Then sq = 0
        If sq1 > thumb_w Then sq1 = thumb_w - 1
        If sq2 > thumb_h Then sq2 = thumb_h - 1

        ' Rescaling the current navigator image rather than img keeps its rotation.
        PictureBox1.Image = PictureBox1.Image.GetThumbnailImage(thumb_w, thumb_h, Nothing, Nothing)
        System.Windows.Forms.Application.DoEvents()
        PictureBox2.Width = ww
        PictureBox2.Height = hh

        ' StretchImage makes the existing view image fill the new box size without rebuilding it;
        ' zoom 1.25 on 850 by 1100 stretches it to about 1062 by 1375.
        PictureBox2.SizeMode = PictureBoxSizeMode.StretchImage

        rat = PictureBox2.Width / thumb_w
        rat2 = PictureBox2.Height / thumb_h

        xx2 = 0 : yy2 = 0
        PictureBox2.Left = 0 : PictureBox2.Top = 0

        Dim s As Integer
        If PictureBox2.Width > Panel1.Width Then
            s = (PictureBox2.Width - Panel1.Width) / 5
            HScrollBar2.Visible = True
            HScrollBar2.LargeChange = s
            HScrollBar2.Maximum = PictureBox2.Width - Panel1.Width + s
        Else
            HScrollBar2.Visible = False
        End If

        Dim s2 As Integer
        If PictureBox2.Height > Panel1.Height Then
            s2 = (PictureBox2.Height - Panel1.Height) / 5
            VScrollBar2.Visible = True
            VScrollBar2.LargeChange = s2
            VScrollBar2.Maximum = PictureBox2.Height - Panel1.Height + s2
        Else
            VScrollBar2.Visible = False
        End If

        Me.Cursor = Cursors.Default
        If sq = 0 Then Exit Function
        R = New Rectangle(1, 1, sq1, sq2)
        g.DrawRectangle(P, R)

    End Function

    ''' <summary>
    ''' Recomputes sizes after RotateImage has turned both images in place: with isrotated 1 the
    ''' shown width comes from the page height, the navigator proportions follow, and the scroll
    ''' ranges and rectangle are reset. Neither image is touched.
    ''' </summary>
    Public Function size_it_rotate()
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        get_zz()
        If zz = 0 Or zz < 0 Then zz = 1

        If isrotated = 0 Then
            ww = img_w / rez_x * zz
            hh = img_h / rez_y * zz
        Else
            hh = img_w / rez_x * zz
            ww = img_h / rez_y * zz
        End If

        If ww > hh Then
            thumb_w = 144
            thumb_h = 144 / ww * hh
            sq = 144 * (Panel1.Width / ww)
        Else
            thumb_w = 144 / hh * ww
            thumb_h = 144
            sq = 144 * (Panel1.Width / hh)
        End If

        If h > w Then
            sq1 = sq
            sq2 = sq * h / w
        Else
            sq1 = sq
            sq2 = sq
        End If

        If sq1 >= thumb_w And sq2 >= thumb_h Then sq = 0
        If sq1 > thumb_w Then sq1 = thumb_w - 1
        If sq2 > thumb_h Then sq2 = thumb_h - 1

        PictureBox2.Width = ww
        PictureBox2.Height = hh


        rat = PictureBox2.Width / thumb_w
        rat2 = PictureBox2.Height / thumb_h

        xx2 = 0 : yy2 = 0
        PictureBox2.Left = 0 : PictureBox2.Top = 0

        Dim s As Integer
        If PictureBox2.Width > Panel1.Width Then
            s = (PictureBox2.Width - Panel1.Width) / 5
            HScrollBar2.Visible = True
            HScrollBar2.LargeChange = s
            HScrollBar2.Maximum = PictureBox2.Width - Panel1.Width + s
        Else
            HScrollBar2.Visible = False
        End If

        Dim s2 As Integer
        If PictureBox2.Height > Panel1.Height Then
            s2 = (PictureBox2.Height - Panel1.Height) / 5
            VScrollBar2.Visible = True
            VScrollBar2.LargeChange = s2
            VScrollBar2.Maximum = PictureBox2.Height - Panel1.Height + s2
        Else
            VScrollBar2.Visible = False
        End If

        Me.Cursor = Cursors.Default
        If sq = 0 Then Exit Function
        R = New Rectangle(1, 1, sq1, sq2)
        g.DrawRectangle(P, R)

    End Function

    ''' <summary>
    ''' Stores where the dragged rectangle ended, the earlier offset plus the drag distance, so the
    ''' next drag continues from there; an offset below 1 resets that axis and its scroll value to
    ''' 0.
    ''' </summary>
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        On Error Resume Next

        xx2 = e.X - xx + xx2
        yy2 = e.Y - yy + yy2
        If xx2 < 1 Then xx2 = 0 : HScrollBar2.Value = 0
        If yy2 < 1 Then yy2 = 0 : VScrollBar2.Value = 0

    End Sub

    ''' <summary>
    ''' Remembers where the drag starts, in navigator pixels.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        xx = e.X : yy = e.Y

    End Sub

    ''' <summary>
    ''' While the left button drags on the navigator, moves the rectangle and scrolls the view to
    ''' match; nothing happens when the page fits.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button <> MouseButtons.Left Then Exit Sub
        On Error Resume Next
        If sq = 0 Then Exit Sub
        Dim x As Integer
        Dim y As Integer
        Dim xq, yq As Integer
        x = e.X - xx + xx2
        y = e.Y - yy + yy2

        ' The corner stays between 1 and the thumbnail size minus the rectangle, e.g. 111 - 110 =
        ' 1 leaves no room to move sideways.
        If x < 1 Then x = 1
        If y < 1 Then y = 1

        If x > thumb_w - sq1 Then x = thumb_w - sq1
        If y > thumb_h - sq2 Then y = thumb_h - sq2

        ' Refresh repaints the thumbnail before the moved rectangle is drawn.
        PictureBox1.Refresh()
        R = New Rectangle(x, y, sq1, sq2)
        g.DrawRectangle(P, R)

        ' Navigator pixels become view pixels through rat and rat2: a corner at y = 10 with rat2
        ' about 7.64 moves the page up 76 pixels and sets the vertical scroll value to 76.
        xq = x * rat
        PictureBox2.Left = 0 - xq
        HScrollBar2.Value = xq
        yq = y * rat2
        PictureBox2.Top = 0 - yq
        VScrollBar2.Value = yq

    End Sub

    ''' <summary>
    ''' Rebuilds the view for the current frame through size_it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        result = size_it()
    End Sub

    ''' <summary>
    ''' Moves the page opposite to the scroll value, draws the rectangle at the value divided by rat
    ''' plus the 1-pixel margin, and stores that corner so a later drag starts from it; a value of
    ''' 76 with rat 7.66 puts the left edge at 11.
    ''' </summary>
    Private Sub HScrollBar2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar2.Scroll
        On Error Resume Next
        PictureBox2.Left = 0 - HScrollBar2.Value
        PictureBox1.Refresh()
        R = New Rectangle(HScrollBar2.Value / rat + 1, VScrollBar2.Value / rat2 + 1, sq1, sq2)
        g.DrawRectangle(P, R)
        xx2 = HScrollBar2.Value / rat + 1
        yy2 = VScrollBar2.Value / rat2 + 1
    End Sub

    ''' <summary>
    ''' Vertical counterpart of HScrollBar2_Scroll with the same rectangle and offset update.
    ''' </summary>
    Private Sub VScrollBar2_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar2.Scroll
        PictureBox2.Top = 0 - VScrollBar2.Value
        PictureBox1.Refresh()
        R = New Rectangle(HScrollBar2.Value / rat + 1, VScrollBar2.Value / rat2 + 1, sq1, sq2)
        g.DrawRectangle(P, R)
        xx2 = HScrollBar2.Value / rat + 1
        yy2 = VScrollBar2.Value / rat2 + 1
    End Sub

    ''' <summary>
    ''' Fills the five strip slots with thumbnails starting at startpage, keeps the boxes disabled
    ''' until all are drawn, and sets VScrollBar3 so its value is the first page shown. A
    ''' single-page file leaves the strip alone.
    ''' </summary>
    Private Sub createthumbnails(ByVal startpage As Integer)

        On Error Resume Next
        Dim diffthumbs As Integer

        If nrpages < 1 Then Exit Sub

        Page1.Enabled = False
        Page2.Enabled = False
        Page3.Enabled = False
        Page4.Enabled = False
        Page5.Enabled = False
        GroupBoxThumbnails.Visible = True
        ButtonDisableThumbs.Visible = True

        ' When fewer than five pages follow startpage, the start moves back so the strip ends on
        ' the last page: nrpages 7 with start 6 gives diffthumbs -3 and indexes 3 to 7.
        If nrpages > 4 Then
            If nrpages - startpage < 5 Then
                diffthumbs = -4 + (nrpages - startpage)
                startpage += -4 + (nrpages - startpage)
            End If
        Else
            ' A file of five pages or fewer always fills the strip from its first page.
            diffthumbs = -startpage
            startpage = 0
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Tags number the slots 1 to 5 from the top; scrolling and Page_Click read them to tie a
        ' box to its page.
        img.SelectActiveFrame(oFDimension, startpage)
        Page1.Image = img.GetThumbnailImage(120, 120, Nothing, Nothing)
        Page1.Tag = 1
        Page1.Location = p1
        System.Windows.Forms.Application.DoEvents()

        ' The second slot is always filled because this routine only runs for two or more pages.
        ' Slots 3 to 5 depend on the page count. Each box goes back to its own slot, since a
        ' one-page scroll may have moved it, and slots beyond the last page are parked out of view.
        img.SelectActiveFrame(oFDimension, startpage + 1)
        Page2.Image = img.GetThumbnailImage(120, 120, Nothing, Nothing)
        Page2.Tag = 2
        Page2.Location = p2
        System.Windows.Forms.Application.DoEvents()

        If nrpages > 1 Then
            img.SelectActiveFrame(oFDimension, startpage + 2)
            Page3.Image = img.GetThumbnailImage(120, 120, Nothing, Nothing)
            Page3.Tag = 3
            Page3.Location = p3
            System.Windows.Forms.Application.DoEvents()
        Else
            Page3.Location = p999
        End If

        If nrpages > 2 Then
            img.SelectActiveFrame(oFDimension, startpage + 3)
            Page4.Image = img.GetThumbnailImage(120, 120, Nothing, Nothing)
            Page4.Tag = 4
            Page4.Location = p4
            System.Windows.Forms.Application.DoEvents()
        Else
            Page4.Location = p999
        End If

        If nrpages > 3 Then
            img.SelectActiveFrame(oFDimension, startpage + 4)
            Page5.Image = img.GetThumbnailImage(120, 120, Nothing, Nothing)
            Page5.Tag = 5
            Page5.Location = p5
            System.Windows.Forms.Application.DoEvents()
        Else
            Page5.Location = p999
        End If

        ' With Maximum nrpages and LargeChange 5, the highest value a user can reach is nrpages -
        ' 4, which keeps five pages in view: nrpages 7 allows values 0 to 3.
        VScrollBar3.Maximum = nrpages
        VScrollBar3.SmallChange = 1
        VScrollBar3.LargeChange = 5
        ' diffthumbs moves the scroll value back by the same amount as the start, so the scroll
        ' value matches the first page shown. scrolling measures its next step from there.
        VScrollBar3.Value = currentpage + diffthumbs
        last_scroll = VScrollBar3.Value

        Me.Cursor = Cursors.Default

        Page1.Enabled = True
        Page2.Enabled = True
        Page3.Enabled = True
        Page4.Enabled = True
        Page5.Enabled = True

        ' Lets openpage place the marker from now on.
        thumbsshown = 1

    End Sub

    ''' <summary>
    ''' Updates the strip after VScrollBar3 ends a scroll at value s, the first page to show. A move
    ''' of exactly one page reuses four thumbnails and renders one; any other move renders all five.
    ''' Afterwards marker2 goes to the box holding the current page, or is hidden.
    ''' </summary>
    Private Function scrolling(ByVal s As Integer)
        On Error Resume Next

        Dim thumbwidth As Integer = Page1.Width

        ' One-page moves rotate the slot tags: going down, each tag drops by 1 and the box
        ' reaching 0 becomes slot 5 with page s + 4; going up, each tag rises by 1 and the box
        ' reaching 6 becomes slot 1 with page s. From 3 to 4, the box that showed page 3 is
        ' redrawn with page 8.
        If s - last_scroll = 1 Or s - last_scroll = -1 Then

            If s - last_scroll = 1 Then

                Me.Cursor = Cursors.WaitCursor

                Page1.Tag -= 1
                Page2.Tag -= 1
                Page3.Tag -= 1
                Page4.Tag -= 1
                Page5.Tag -= 1
                System.Windows.Forms.Application.DoEvents()

                If Page1.Tag = 0 Then
                    Page1.Tag = 5 : img.SelectActiveFrame(oFDimension, s + 4) : Page1.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page2.Tag = 0 Then
                    Page2.Tag = 5 : img.SelectActiveFrame(oFDimension, s + 4) : Page2.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page3.Tag = 0 Then
                    Page3.Tag = 5 : img.SelectActiveFrame(oFDimension, s + 4) : Page3.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page4.Tag = 0 Then
                    Page4.Tag = 5 : img.SelectActiveFrame(oFDimension, s + 4) : Page4.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page5.Tag = 0 Then
                    Page5.Tag = 5 : img.SelectActiveFrame(oFDimension, s + 4) : Page5.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                End If

            ElseIf s - last_scroll = -1 Then

                Me.Cursor = Cursors.WaitCursor

                Page1.Tag += 1
                Page2.Tag += 1
                Page3.Tag += 1
                Page4.Tag += 1
                Page5.Tag += 1
                System.Windows.Forms.Application.DoEvents()

                If Page1.Tag = 6 Then
                    Page1.Tag = 1 : img.SelectActiveFrame(oFDimension, s) : Page1.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page2.Tag = 6 Then
                    Page2.Tag = 1 : img.SelectActiveFrame(oFDimension, s) : Page2.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page3.Tag = 6 Then
                    Page3.Tag = 1 : img.SelectActiveFrame(oFDimension, s) : Page3.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page4.Tag = 6 Then
                    Page4.Tag = 1 : img.SelectActiveFrame(oFDimension, s) : Page4.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                ElseIf Page5.Tag = 6 Then
                    Page5.Tag = 1 : img.SelectActiveFrame(oFDimension, s) : Page5.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing) : System.Windows.Forms.Application.DoEvents()
                End If

            End If

            ' Each box is moved to the position of its new tag, so slot positions follow the tags
            ' rather than the box names.
            If Page1.Tag = 1 Then
                Page1.Location = p1
            ElseIf Page2.Tag = 1 Then
                Page2.Location = p1
            ElseIf Page3.Tag = 1 Then
                Page3.Location = p1
            ElseIf Page4.Tag = 1 Then
                Page4.Location = p1
            ElseIf Page5.Tag = 1 Then
                Page5.Location = p1
            End If

            If Page1.Tag = 2 Then
                Page1.Location = p2
            ElseIf Page2.Tag = 2 Then
                Page2.Location = p2
            ElseIf Page3.Tag = 2 Then
                Page3.Location = p2
            ElseIf Page4.Tag = 2 Then
                Page4.Location = p2
            ElseIf Page5.Tag = 2 Then
                Page5.Location = p2
            End If

            If Page1.Tag = 3 Then
                Page1.Location = p3
            ElseIf Page2.Tag = 3 Then
                Page2.Location = p3
            ElseIf Page3.Tag = 3 Then
                Page3.Location = p3
            ElseIf Page4.Tag = 3 Then
                Page4.Location = p3
            ElseIf Page5.Tag = 3 Then
                Page5.Location = p3
            End If

            If Page1.Tag = 4 Then
                Page1.Location = p4
            ElseIf Page2.Tag = 4 Then
                Page2.Location = p4
            ElseIf Page3.Tag = 4 Then
                Page3.Location = p4
            ElseIf Page4.Tag = 4 Then
                Page4.Location = p4
            ElseIf Page5.Tag = 4 Then
                Page5.Location = p4
            End If

            If Page1.Tag = 5 Then
                Page1.Location = p5
            ElseIf Page2.Tag = 5 Then
                Page2.Location = p5
            ElseIf Page3.Tag = 5 Then
                Page3.Location = p5
            ElseIf Page4.Tag = 5 Then
                Page4.Location = p5
            ElseIf Page5.Tag = 5 Then
                Page5.Location = p5
            End If

        Else

            ' A jump rebuilds each slot from page s, and slots past the last page are parked at
            ' p999.
            Me.Cursor = Cursors.WaitCursor

            If s <= nrpages Then
                img.SelectActiveFrame(oFDimension, s)
                Page1.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing)
                Page1.Location = p1
                Page1.Tag = 1
            Else
                Page1.Location = p999
            End If

            If s + 1 <= nrpages Then
                img.SelectActiveFrame(oFDimension, s + 1)
                Page2.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing)
                Page2.Location = p2
                Page2.Tag = 2
            Else
                Page2.Location = p999
            End If

            If s + 2 <= nrpages Then
                img.SelectActiveFrame(oFDimension, s + 2)
                Page3.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing)
                Page3.Location = p3
                Page3.Tag = 3
            Else
                Page3.Location = p999
            End If

            If s + 3 <= nrpages Then
                img.SelectActiveFrame(oFDimension, s + 3)
                Page4.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing)
                Page4.Location = p4
                Page4.Tag = 4
            Else
                Page4.Location = p999
            End If

            If s + 4 <= nrpages Then
                img.SelectActiveFrame(oFDimension, s + 4)
                Page5.Image = img.GetThumbnailImage(thumbwidth, thumbwidth, Nothing, Nothing)
                Page5.Location = p5
                Page5.Tag = 5
            Else
                Page5.Location = p999
            End If

        End If

        Me.Cursor = Cursors.Default

        last_scroll = s

        ' The current page's slot is its distance from the first shown page plus 1, e.g. page 5
        ' with value 3 is slot 3; a page outside the strip matches no tag and the marker is
        ' hidden.
        Dim currentpage_t As Integer = currentpage - VScrollBar3.Value + 1

        If Page1.Tag = currentpage_t Then marker2.Top = Page1.Top : marker2.Visible = True : GoTo ex
        If Page2.Tag = currentpage_t Then marker2.Top = Page2.Top : marker2.Visible = True : GoTo ex
        If Page3.Tag = currentpage_t Then marker2.Top = Page3.Top : marker2.Visible = True : GoTo ex
        If Page4.Tag = currentpage_t Then marker2.Top = Page4.Top : marker2.Visible = True : GoTo ex
        If Page5.Tag = currentpage_t Then marker2.Top = Page5.Top : marker2.Visible = True : GoTo ex

        marker2.Visible = False

ex:

    End Function


    ''' <summary>
    ''' A thumbnail's page is the first shown page plus its slot offset; writing the 1-based number
    ''' to the combo box lets its selection handler open it. Value 3 with tag 2 gives page 5.
    ''' </summary>
    Private Sub Page_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Page1.Click, Page2.Click, Page3.Click, Page4.Click, Page5.Click
        On Error Resume Next
        Dim i As Integer = sender.tag - 1
        ComboBoxPages.Text = VScrollBar3.Value + i + 1
    End Sub

    Private Sub ButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpen.Click
        On Error Resume Next

        openfile()
    End Sub


    ''' <summary>
    ''' Works out zz for the sizing mode. Mode 0 leaves the manual zoom as it is.
    ''' Actual size sets zoom 1 and then mode 0, so a fitted JPEG's zoom is not kept.
    ''' </summary>
    Private Sub get_zz()
        Dim pageheight, pagewidth, zf As Single
        On Error Resume Next
        If zz_mode = 0 Then Exit Sub
        If zz_mode = 1 And display2fit = 1 Then
            zz_mode = 4
        ElseIf MenuFit.Checked Then
            zz_mode = 4
        ElseIf MenuWidth.Checked Then
            zz_mode = 3
        ElseIf MenuActual.Checked Then
            zz_mode = 0
            zz = 1
        End If

        ' Fit width: a page 850 px wide at zoom 1 in an 800 px panel gives zz of about 0.94. A page
        ' turned a quarter is as wide as it was high.
        If zz_mode = 3 Then
            zz = 1
            pagewidth = img_w / rez_x * zz
            If isrotated = 1 Then pagewidth = img_h / rez_y * zz
            zz = w / pagewidth
        ElseIf zz_mode = 4 Then
            zz = 1
            pageheight = img_h / rez_y * zz
            pagewidth = img_w / rez_x * zz
            If isrotated = 1 Then pageheight = pagewidth : pagewidth = img_h / rez_y * zz
            zf = h / pageheight
            If zf < w / pagewidth Then zz = zf Else zz = w / pagewidth
        End If

    End Sub

    ''' <summary>
    ''' Both rotate buttons share this handler and are told apart by the sender's name.
    ''' </summary>
    Private Sub ButtonRotate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRotate90.Click, ButtonRotate270.Click
        On Error Resume Next
        If sender.name = "ButtonRotate90" Then result = RotateImage(90)
        If sender.name = "ButtonRotate270" Then result = RotateImage(270)
    End Sub

    ''' <summary>
    ''' Turns the view image and the navigator image a quarter turn in place, clockwise for 90 and
    ''' the other way for any other angle, flips isrotated and resizes with size_it_rotate. Two
    ''' turns in the same direction leave isrotated at 0, since the sides match the unturned page.
    ''' </summary>
    Private Function RotateImage(ByVal angle As Integer)

        On Error Resume Next
        If angle = 90 Then
            PictureBox2.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            PictureBox1.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)
            rotatevar = 90
        Else
            PictureBox2.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            PictureBox1.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            rotatevar = 270
        End If

        PictureBox2.Refresh()
        PictureBox1.Refresh()
        If isrotated = 0 Then
            isrotated = 1
        Else
            isrotated = 0
        End If
        result = size_it_rotate()

    End Function

    ''' <summary>
    ''' recentfile_off is 0 outside NextPrior, so the opened file also moves to the newest end of
    ''' the recent list.
    ''' </summary>
    Private Sub MenuRecent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRecent1.Click, MenuRecent2.Click, MenuRecent3.Click, MenuRecent4.Click, MenuRecent5.Click
        result = openfile2(sender.text)
    End Sub

    Private Sub ButtonNextPrior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click, ButtonPrior.Click
        On Error Resume Next
        If sender.name = "ButtonNext" Then result = NextPrior(1)
        If sender.name = "ButtonPrior" Then result = NextPrior(-1)
    End Sub

    ''' <summary>
    ''' Steps through ListNextPrior with wrap-around: with three files, Next from index 2 opens
    ''' index 0 and Prior from index 0 opens index 2. recentfile_off is 1 during the open so the
    ''' recent list is left alone.
    ''' </summary>
    Private Function NextPrior(ByVal np As Integer)

        On Error Resume Next

        recentfile_off = 1
        If np = 1 Then

            If currentnextprior = ListNextPrior.Items.Count - 1 Then
                result = openfile2(ListNextPrior.Items(0))
                currentnextprior = 0

            Else
                currentnextprior = currentnextprior + 1
                result = openfile2(ListNextPrior.Items(currentnextprior))
            End If

        ElseIf np = -1 Then
            If currentnextprior = 0 Then
                result = openfile2(ListNextPrior.Items(ListNextPrior.Items.Count - 1))
                currentnextprior = ListNextPrior.Items.Count - 1
            Else
                currentnextprior = currentnextprior - 1
                result = openfile2(ListNextPrior.Items(currentnextprior))
            End If
        End If
        recentfile_off = 0
    End Function

    Private Sub MenuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen.Click
        openfile()
    End Sub

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        End
    End Sub

    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        printimage()
    End Sub

    ''' <summary>
    ''' Prepares PrintDocument1 with the current page, 1-based, as the default range within 1 to
    ''' nrpages + 1, and allows a page range only for multipage files. The counters are reset first
    ''' because PrintPage carries its position in them from one call to the next.
    ''' </summary>
    Private Sub printimage()

        printedcopies = 0
        printedpages = 0
        cumprintedpages = 0

        On Error Resume Next
        PrintDialog1.Document = PrintDocument1
        PrintDocument1.PrinterSettings.FromPage = currentpage + 1
        PrintDocument1.PrinterSettings.ToPage = currentpage + 1
        PrintDocument1.PrinterSettings.MinimumPage = 1
        PrintDocument1.PrinterSettings.MaximumPage = nrpages + 1
        PrintDocument1.PrinterSettings.Copies = 1

        If nrpages < 1 Then
            PrintDialog1.AllowSomePages = False
        Else
            PrintDialog1.AllowSomePages = True
        End If

        ' PrintPage prints the copies itself, so the printer is asked for one copy of the job.
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            printcopies = PrintDocument1.PrinterSettings.Copies
            PrintDocument1.PrinterSettings.Copies = 1
            PrintDocument1.Print()
        End If

    End Sub

    ''' <summary>
    ''' Prints one sheet per call: the range is all pages or the chosen From and To turned 0-based,
    ''' and the pages repeat through the range once per copy. When the sheet count reaches copies
    ''' times the range length the job ends and openpage restores the shown frame.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        On Error Resume Next

        Dim startpage As Integer
        Dim endpage As Integer
        Dim ll As Integer
        Dim printwidth As Integer
        Dim printheight As Integer
        Dim numberofcopies As Integer
        Dim zoom1, zoom2, zoomfactor As Single

        printwidth = PrintDocument1.DefaultPageSettings.Bounds.Width
        printheight = PrintDocument1.DefaultPageSettings.Bounds.Height


        numberofcopies = printcopies
        If numberofcopies = 0 Then numberofcopies = 1

        ' Pages 2 to 3 with 2 copies give frames 1, 2, 1, 2: printedpages returns to 0 after frame
        ' 2 and the job ends at the fourth sheet.
        If PrintDialog1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages Then
            startpage = 0
            endpage = nrpages
        Else
            startpage = PrintDocument1.PrinterSettings.FromPage
            endpage = PrintDocument1.PrinterSettings.ToPage
            If startpage > 0 Then startpage = startpage - 1
            If endpage = 0 Then endpage = nrpages - 1 Else endpage = endpage - 1

        End If

        img.SelectActiveFrame(oFDimension, printedpages + startpage)
        printedpages = printedpages + 1
        If printedpages + startpage > endpage Then printedpages = 0
        cumprintedpages = cumprintedpages + 1

        ' The view box holds the full printed frame for now; openpage rebuilds the view when the
        ' job ends.
        PictureBox2.Image = img


        ' Pixels divided by whole hundreds of dpi give hundredths of an inch, the unit of the page
        ' bounds, so a page prints at its physical size: 2550 by 3300 at 300 dpi is 850 by 1100, a
        ' full letter page.
        rez_x_p = img.HorizontalResolution / 100
        rez_y_p = img.VerticalResolution / 100


        If rez_x_p = 0 Then rez_x_p = 1
        If rez_y_p = 0 Then rez_y_p = 1

        ww_p = img.Width / rez_x_p
        hh_p = img.Height / rez_y_p
        Dim w1, h1 As Integer
        Dim r1 As Single
        r1 = rez_x_p / rez_y_p

        If rez_x_p > rez_y_p Then
            w1 = ww_p
            h1 = hh_p * r1
        Else
            h1 = hh_p
            w1 = ww_p / r1
        End If

        ' Only a page larger than the paper bounds is shrunk, by the smaller of the two ratios so
        ' both sides fit; 1000 by 1100 on 850 by 1100 gives 0.85. Smaller pages print unscaled
        ' from the top-left corner.
        If w1 > printwidth Or h1 > printheight Then
            zoom1 = printwidth / w1
            zoom2 = printheight / h1

            If zoom1 > zoom2 Then
                zoomfactor = zoom2
            Else
                zoomfactor = zoom1
            End If
        Else
            zoomfactor = 1
        End If

        Dim rect As Rectangle
        rect = New Rectangle(0, 0, w1 * zoomfactor, h1 * zoomfactor)

        e.Graphics.DrawImage(PictureBox2.Image, rect)

        If cumprintedpages >= numberofcopies * (endpage - startpage + 1) Then
            e.HasMorePages = False
            result = openpage(currentpage)
        Else
            e.HasMorePages = True
        End If

    End Sub

    Private Sub MenuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPrint.Click
        printimage()
    End Sub

    Private Sub MenuRotate90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRotate90.Click
        result = RotateImage(90)
    End Sub

    Private Sub MenuRotate270_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuRotate270.Click
        result = RotateImage(270)
    End Sub

    Private Sub MenuNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNext.Click
        result = NextPrior(1)
    End Sub

    Private Sub MenuPrior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPrior.Click
        result = NextPrior(-1)
    End Sub

    ''' <summary>
    ''' Selects actual size: zz_mode -1 makes get_zz read the checked item during size_it_zoom,
    ''' which then sets zz to 1, and Marker moves under the button.
    ''' </summary>
    Private Sub MenuActual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuActual.Click, ButtonActual.Click
        On Error Resume Next
        MenuActual.Checked = True
        MenuFit.Checked = False
        MenuWidth.Checked = False
        zz_mode = -1
        zz = 1
        result = size_it_zoom()
        Marker.Left = ButtonActual.Left
        Marker.Top = markertop1
    End Sub

    ''' <summary>
    ''' Selects fit-page the same way; get_zz then computes zz from the panel.
    ''' </summary>
    Private Sub MenuFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFit.Click, ButtonFit.Click
        On Error Resume Next
        MenuActual.Checked = False
        MenuFit.Checked = True
        MenuWidth.Checked = False
        zz_mode = -1
        zz = 1
        result = size_it_zoom()
        Marker.Left = ButtonFit.Left
        Marker.Top = markertop1
    End Sub

    ''' <summary>
    ''' Selects fit-width the same way; get_zz then computes zz from the panel width.
    ''' </summary>
    Private Sub MenuWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWidth.Click, ButtonWidth.Click
        On Error Resume Next
        MenuActual.Checked = False
        MenuFit.Checked = False
        MenuWidth.Checked = True
        zz_mode = -1
        zz = 1
        result = size_it_zoom()
        Marker.Left = ButtonWidth.Left
        Marker.Top = markertop1
    End Sub

    ''' <summary>
    ''' Switches to manual zoom so get_zz keeps zz, and multiplies it by 5/4: from 1 that gives
    ''' 1.25, then 1.5625.
    ''' </summary>
    Private Sub MenuZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuZoomIn.Click, ButtonZoomIn.Click
        On Error Resume Next
        zz_mode = 0
        zz = zz * 5 / 4
        result = size_it_zoom()
        Marker.Left = ButtonZoomIn.Left
        Marker.Top = markertop2
    End Sub

    ''' <summary>
    ''' Zoom out divides by the same step, so one zoom in followed by one zoom out returns to the
    ''' earlier factor.
    ''' </summary>
    Private Sub MenuZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuZoomOut.Click, ButtonZoomOut.Click
        On Error Resume Next
        zz_mode = 0
        zz = zz * 4 / 5
        result = size_it_zoom()
        Marker.Left = ButtonZoomOut.Left
        Marker.Top = markertop2
    End Sub

    ''' <summary>
    ''' currentpage + 2 is the next page in 1-based terms; the combo selection opens it and
    ''' clearthumbs empties the strip if that page lies outside it.
    ''' </summary>
    Private Sub MenuNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNextPage.Click, ButtonNextPage.Click
        On Error Resume Next
        ComboBoxPages.Text = currentpage + 2
        clearthumbs()
    End Sub

    ''' <summary>
    ''' Page 1 through the combo box, then the same strip check.
    ''' </summary>
    Private Sub MenuFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFirstPage.Click, ButtonFirstPage.Click
        On Error Resume Next
        ComboBoxPages.Text = 1
        clearthumbs()
    End Sub

    ''' <summary>
    ''' The last page through the combo box, then the same strip check.
    ''' </summary>
    Private Sub MenuLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLastPage.Click, ButtonLastPage.Click
        On Error Resume Next
        ComboBoxPages.Text = nrpages + 1
        clearthumbs()
    End Sub

    Private Sub MenuPriorPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPriorPage.Click, ButtonPriorPage.Click
        On Error Resume Next
        ' currentpage is zero-based, so read as a 1-based number it names the page before: index 2
        ' gives page 2.
        ComboBoxPages.Text = currentpage
        clearthumbs()
    End Sub

    ''' <summary>
    ''' Empties the strip when the current page lies outside the five pages starting at
    ''' VScrollBar3.Value. Tag 999 on Page1 marks the strip as cleared so repeated calls do nothing
    ''' until the tags are set again, and thumbsshown 0 stops openpage from moving the marker.
    ''' </summary>
    Private Sub clearthumbs()
        On Error Resume Next
        If currentpage < VScrollBar3.Value Or currentpage > VScrollBar3.Value + 4 Then
            If Page1.Tag <> 999 Then
                Page1.Tag = 999
                Page1.Image = Nothing : Page2.Image = Nothing : Page3.Image = Nothing : Page4.Image = Nothing : Page5.Image = Nothing
                marker2.Visible = False
                thumbsshown = 0
            End If
        End If
    End Sub

    Private Sub ComboBoxPages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxPages.SelectedIndexChanged
        On Error Resume Next
        ' The zero-based selected index is the page to open; the buttons are then set from the
        ' 1-based text, disabling Last and Next on the last page and First and Prior on page 1.
        openpage(ComboBoxPages.SelectedIndex)
        clearthumbs()


        Select Case CDbl(ComboBoxPages.Text)

            Case nrpages + 1
                ButtonLastPage.Enabled = False : ButtonNextPage.Enabled = False : ButtonFirstPage.Enabled = True : ButtonPriorPage.Enabled = True
                MenuLastPage.Enabled = False : MenuNextPage.Enabled = False : MenuFirstPage.Enabled = True : MenuPriorPage.Enabled = True
            Case 1
                ButtonFirstPage.Enabled = False : ButtonPriorPage.Enabled = False : ButtonLastPage.Enabled = True : ButtonNextPage.Enabled = True
                MenuFirstPage.Enabled = False : MenuPriorPage.Enabled = False : MenuLastPage.Enabled = True : MenuNextPage.Enabled = True
            Case Else
                ButtonFirstPage.Enabled = True : ButtonPriorPage.Enabled = True : ButtonLastPage.Enabled = True : ButtonNextPage.Enabled = True
                MenuFirstPage.Enabled = True : MenuPriorPage.Enabled = True : MenuLastPage.Enabled = True : MenuNextPage.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the strip around the current page with the marker hidden.
    ''' </summary>
    Private Sub ButtonThumbnails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonThumbnails.Click
        createthumbnails(currentpage)
        marker2.Visible = False
    End Sub

    Private Sub VScrollBar3_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar3.Scroll
        On Error Resume Next
        ' The strip is redrawn only when a scroll ends, so a drag over many pages renders once and
        ' scrolling compares the final value with last_scroll.
        If e.Type = ScrollEventType.EndScroll Then
            result = scrolling(sender.value)
        End If
    End Sub

    Private Sub MenuSelectPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSelectPage.Click
        On Error Resume Next
        Dim i As Integer
        ' Text that is not a number, including a cancelled box, raises a conversion error that On
        ' Error Resume Next passes over, leaving i at 0 so nothing changes.
        i = InputBox(rm.GetString("EnterPage"))
        If i > 0 Then
            ComboBoxPages.Text = CStr(i)
            clearthumbs()
        End If
    End Sub

    ''' <summary>
    ''' Shows resource texts with the version and the licence name in a message box.
    ''' </summary>
    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        Dim s As String
        s = rm.GetString("About1")
        s = s & vbCrLf & vbCrLf & rm.GetString("About4") & " " & Application.ProductVersion
        s = s & vbCrLf & vbCrLf & "Copyright 2003 Sam Sample.  All Rights Reserved."

        s = s & vbCrLf & vbCrLf & rm.GetString("About2")
        s = s & vbCrLf & vbCrLf & rm.GetString("About3") & " " & licensee
        MsgBox(s, MsgBoxStyle.OKOnly, rm.GetString("Title"))
    End Sub

    ''' <summary>
    ''' Each call creates a new help window and keeps the latest one in hlp.
    ''' </summary>
    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuHelp.Click
        On Error Resume Next
        hlp = New FormHelp
        hlp.Show()
    End Sub

    ''' <summary>
    ''' Draws the rectangle again on click and double-click, since drawings through g are not kept
    ''' with the thumbnail.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click, PictureBox1.DoubleClick
        On Error Resume Next
        If sq = 0 Then Exit Sub
        g.DrawRectangle(P, R)
    End Sub

    ''' <summary>
    ''' Draws the rectangle again after each repaint of the navigator, unless the page fits.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        On Error Resume Next
        If sq = 0 Then Exit Sub
        g.DrawRectangle(P, R)
    End Sub

    ''' <summary>
    ''' Toggles the strip: enabling shows it and builds it around the current page, disabling hides
    ''' it and shows ButtonThumbs in its place. The checked state is saved when the form closes.
    ''' </summary>
    Private Sub MenuEnableThumbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEnableThumbs.Click
        On Error Resume Next
        If MenuEnableThumbs.Checked = False Then
            MenuEnableThumbs.Checked = True
            ButtonThumbs.Visible = False
            GroupBoxThumbnails.Visible = True
            ButtonDisableThumbs.Visible = True
            clearthumbs()
            createthumbnails(currentpage)
        Else
            MenuEnableThumbs.Checked = False
            clearthumbs()
            GroupBoxThumbnails.Visible = False
            ButtonThumbs.Visible = True
            ButtonDisableThumbs.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens a link clicked in the welcome text with the program registered for it.
    ''' </summary>
    Private Sub RichTextBoxAd_LinkClicked(ByVal sender As System.Object, _
    ByVal e As System.Windows.Forms.LinkClickedEventArgs) _
    Handles RichTextBoxAd.LinkClicked
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub

    ''' <summary>
    ''' Starts the program registered for mailto links with the current file as a quoted argument.
    ''' The command is cut right after ".exe", or after its closing quote when the program path is
    ''' quoted, and quotes are removed from the file name so the argument stays in one piece.
    ''' </summary>
    Private Sub MenuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEmail.Click
        On Error Resume Next
        Dim cmd As String
        Dim keyClassesRoot As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("mailto\shell\open\command")
        cmd = keyClassesRoot.GetValue("")
        ' For a command beginning with "C:\Apps\mail.exe", .exe is found at index 13, and 13 + 5 =
        ' 18 characters keep the path with both its quotes before the file name is appended.
        cmd = Mid(cmd, 1, cmd.ToLower.IndexOf(".exe") + IIf(cmd.StartsWith(""""), 5, 4)) & " """ & Replace(currentfile, """", "") & """"
        result = Shell(cmd, AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' Same as turning thumbnails off from the menu, and also hides the marker.
    ''' </summary>
    Private Sub ButtonDisableThumbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDisableThumbs.Click
        On Error Resume Next
        MenuEnableThumbs.Checked = False
        clearthumbs()
        GroupBoxThumbnails.Visible = False
        ButtonThumbs.Visible = True
        ButtonDisableThumbs.Visible = False
        marker2.Visible = False
    End Sub

    ''' <summary>
    ''' Same as turning thumbnails on from the menu.
    ''' </summary>
    Private Sub ButtonThumbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonThumbs.Click
        MenuEnableThumbs.Checked = True
        ButtonThumbs.Visible = False
        GroupBoxThumbnails.Visible = True
        ButtonDisableThumbs.Visible = True
        clearthumbs()
        createthumbnails(currentpage)
    End Sub

    Private Sub MenuPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPDF.Click, ButtonPDF.Click
        On Error Resume Next
        Dim trgb_pdf As Integer
        Dim rete As Integer = 0
        If rete = 0 Then
            MsgBox(rm.GetString("msg1"), MsgBoxStyle.OKOnly, rm.GetString("Title")) : Exit Sub
        End If

        If img.PixelFormat.Equals(System.Drawing.Imaging.PixelFormat.Format1bppIndexed) Then
            trgb_pdf = 0
        ElseIf img.PixelFormat.Equals(System.Drawing.Imaging.PixelFormat.Format8bppIndexed) Then
            trgb_pdf = 1
        ElseIf img.PixelFormat.Equals(System.Drawing.Imaging.PixelFormat.Format24bppRgb) Then
            trgb_pdf = 2
        End If

        SaveFileDialog1.InitialDirectory = lastdirPDF
        Me.SaveFileDialog1.FileName = ""
        Me.SaveFileDialog1.Title = rm.GetString("MenuPDF")
        Me.SaveFileDialog1.Filter = "PDF " & rm.GetString("txtFiles") & " (*.pdf)|*.pdf"
        SaveFileDialog1.ShowDialog()

        Dim pdfname As String
        If SaveFileDialog1.FileName <> "" Then
            pdfname = SaveFileDialog1.FileName
        Else
            Exit Sub
        End If

        Dim imp As Integer
        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
            imp = rastill_tiff2pdf(pdfname, 1, currentfile, 1, trgb_pdf)
        Else
            Dim ts As String
            ts = System.IO.Path.GetTempPath & "tiff2pdf997.tif"
            img.Save(ts, System.Drawing.Imaging.ImageFormat.Tiff)
            System.Windows.Forms.Application.DoEvents()
            imp = rastill_tiff2pdf(pdfname, 1, ts, 1, trgb_pdf)
            System.Windows.Forms.Application.DoEvents()
            System.IO.File.Delete(ts)
        End If

        If imp <> 0 Then MsgBox(rm.GetString("msg4"), MsgBoxStyle.OKOnly, rm.GetString("Title"))

    End Sub

    ''' <summary>
    ''' Shows the format, pixel size, resolution and pixel format of the active frame. For TIFF the
    ''' compression tag picks the label: a low byte of 4, 3 or 1 gives Group 4, Group 3 or
    ''' uncompressed, 05-00 gives LZW and 05-80, the value 32773, gives Packbits; any other value
    ''' leaves plain TIFF.
    ''' </summary>
    Private Sub MenuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuInfo.Click
        On Error Resume Next
        Dim type As String

        If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
            type = "TIFF"
            If img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Tiff) Then
                Dim propitem() As System.Drawing.Imaging.PropertyItem
                propitem = img.PropertyItems
                Dim i As Integer
                For i = 0 To propitem.Length - 1

                    If propitem(i).Id = 259 Then
                        Dim compression As String
                        compression = System.BitConverter.ToString(propitem(i).Value)

                        If compression <> "" Then

                            If Mid(compression, 1, 2) = "04" Then

                                type = "TIFF Group 4"

                            ElseIf Mid(compression, 1, 2) = "03" Then

                                type = "TIFF Group 3"

                            ElseIf Mid(compression, 1, 2) = "01" Then

                                type = "TIFF Uncompressed"

                            ElseIf compression = "05-00" Then

                                type = "TIFF LZW"

                            ElseIf compression = "05-80" Then
                                type = "TIFF Packbits"

                            End If

                        End If

                    End If
                Next i

            End If
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Jpeg) Then
            type = "JPEG"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Gif) Then
            type = "GIF"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Png) Then
            type = "PNG"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Bmp) Then
            type = "Bitmap"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Wmf) Then
            type = "Metafile"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Exif) Then
            type = "EXIF"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Emf) Then
            type = "EMF"
        ElseIf img.RawFormat.Equals(System.Drawing.Imaging.ImageFormat.Icon) Then
            type = "ICON"
        End If

        Dim detailstext, sizetext, resolutiontext, formattext As String

        sizetext = rm.GetString("Size") & ": " & CStr(img.Width) & "x" & CStr(img.Height) & " pixels"
        resolutiontext = rm.GetString("Resolution") & ": " & CStr(img.HorizontalResolution) & "x" & CStr(img.VerticalResolution)
        formattext = rm.GetString("PixelFormat") & ": " & img.PixelFormat.ToString
        detailstext = rm.GetString("MoreDetails") & vbCrLf & " www.software-maker.example/tiff_tags.html"


        MsgBox(type & vbCrLf & sizetext & vbCrLf & resolutiontext & vbCrLf & formattext & vbCrLf & vbCrLf & detailstext, MsgBoxStyle.OKOnly, rm.GetString("Title"))
    End Sub

End Class
