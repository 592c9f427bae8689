<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuRotate270 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPriorPage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRotate90 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecent5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecent4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecent3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNextPage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecent2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLastPage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecent1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSelectPage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPrior As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNext As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonFirstPage As System.Windows.Forms.Button
    Friend WithEvents ButtonActual As System.Windows.Forms.Button
    Friend WithEvents ButtonPriorPage As System.Windows.Forms.Button
    Friend WithEvents ButtonWidth As System.Windows.Forms.Button
    Friend WithEvents ButtonNextPage As System.Windows.Forms.Button
    Friend WithEvents MenuZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonLastPage As System.Windows.Forms.Button
    Friend WithEvents ComboBoxPages As System.Windows.Forms.ComboBox
    Friend WithEvents MenuZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuActual As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxThumbnails As System.Windows.Forms.GroupBox
    Friend WithEvents VScrollBar3 As System.Windows.Forms.VScrollBar
    Friend WithEvents MenuWidth As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFit As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonThumbnails As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuView As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents MenuPages As System.Windows.Forms.MenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ButtonPrior As System.Windows.Forms.Button
    Friend WithEvents MenuHelpMain As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBoxPages As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ButtonRotate90 As System.Windows.Forms.Button
    Friend WithEvents ButtonFit As System.Windows.Forms.Button
    Friend WithEvents ButtonRotate270 As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonZoomOut As System.Windows.Forms.Button
    Friend WithEvents MenuEnableThumbs As System.Windows.Forms.MenuItem
    Friend WithEvents RichTextBoxAd As System.Windows.Forms.RichTextBox
    Friend WithEvents MenuEmail As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonZoomIn As System.Windows.Forms.Button
    Friend WithEvents TextUtility As System.Windows.Forms.TextBox
    Friend WithEvents Page5 As System.Windows.Forms.PictureBox
    Friend WithEvents Page4 As System.Windows.Forms.PictureBox
    Friend WithEvents Page3 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonDisableThumbs As System.Windows.Forms.Button
    Friend WithEvents Page2 As System.Windows.Forms.PictureBox
    Friend WithEvents Page1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents VScrollBar2 As System.Windows.Forms.VScrollBar
    Friend WithEvents HScrollBar2 As System.Windows.Forms.HScrollBar
    Friend WithEvents ButtonThumbs As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonPDF As System.Windows.Forms.Button
    Friend WithEvents MenuPDF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonOpen As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Marker As System.Windows.Forms.Label
    Friend WithEvents marker2 As System.Windows.Forms.Label
    Friend WithEvents MenuFirstPage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuOpen = New System.Windows.Forms.MenuItem
        Me.MenuNext = New System.Windows.Forms.MenuItem
        Me.MenuPrior = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuPrint = New System.Windows.Forms.MenuItem
        Me.MenuPDF = New System.Windows.Forms.MenuItem
        Me.MenuEmail = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuRecent1 = New System.Windows.Forms.MenuItem
        Me.MenuRecent2 = New System.Windows.Forms.MenuItem
        Me.MenuRecent3 = New System.Windows.Forms.MenuItem
        Me.MenuRecent4 = New System.Windows.Forms.MenuItem
        Me.MenuRecent5 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuExit = New System.Windows.Forms.MenuItem
        Me.MenuView = New System.Windows.Forms.MenuItem
        Me.MenuRotate90 = New System.Windows.Forms.MenuItem
        Me.MenuRotate270 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuActual = New System.Windows.Forms.MenuItem
        Me.MenuFit = New System.Windows.Forms.MenuItem
        Me.MenuWidth = New System.Windows.Forms.MenuItem
        Me.MenuZoomIn = New System.Windows.Forms.MenuItem
        Me.MenuZoomOut = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuInfo = New System.Windows.Forms.MenuItem
        Me.MenuPages = New System.Windows.Forms.MenuItem
        Me.MenuFirstPage = New System.Windows.Forms.MenuItem
        Me.MenuPriorPage = New System.Windows.Forms.MenuItem
        Me.MenuNextPage = New System.Windows.Forms.MenuItem
        Me.MenuLastPage = New System.Windows.Forms.MenuItem
        Me.MenuSelectPage = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuEnableThumbs = New System.Windows.Forms.MenuItem
        Me.MenuHelpMain = New System.Windows.Forms.MenuItem
        Me.MenuHelp = New System.Windows.Forms.MenuItem
        Me.MenuAbout = New System.Windows.Forms.MenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonOpen = New System.Windows.Forms.Button
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.ButtonPDF = New System.Windows.Forms.Button
        Me.ButtonPrior = New System.Windows.Forms.Button
        Me.ButtonNext = New System.Windows.Forms.Button
        Me.ButtonRotate270 = New System.Windows.Forms.Button
        Me.ButtonRotate90 = New System.Windows.Forms.Button
        Me.ButtonActual = New System.Windows.Forms.Button
        Me.ButtonFit = New System.Windows.Forms.Button
        Me.ButtonWidth = New System.Windows.Forms.Button
        Me.ButtonZoomIn = New System.Windows.Forms.Button
        Me.ButtonZoomOut = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Marker = New System.Windows.Forms.Label
        Me.GroupBoxPages = New System.Windows.Forms.GroupBox
        Me.ButtonFirstPage = New System.Windows.Forms.Button
        Me.ButtonPriorPage = New System.Windows.Forms.Button
        Me.ComboBoxPages = New System.Windows.Forms.ComboBox
        Me.ButtonNextPage = New System.Windows.Forms.Button
        Me.ButtonLastPage = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RichTextBoxAd = New System.Windows.Forms.RichTextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.HScrollBar2 = New System.Windows.Forms.HScrollBar
        Me.VScrollBar2 = New System.Windows.Forms.VScrollBar
        Me.GroupBoxThumbnails = New System.Windows.Forms.GroupBox
        Me.ButtonThumbnails = New System.Windows.Forms.Button
        Me.Page1 = New System.Windows.Forms.PictureBox
        Me.Page2 = New System.Windows.Forms.PictureBox
        Me.Page3 = New System.Windows.Forms.PictureBox
        Me.Page4 = New System.Windows.Forms.PictureBox
        Me.Page5 = New System.Windows.Forms.PictureBox
        Me.VScrollBar3 = New System.Windows.Forms.VScrollBar
        Me.marker2 = New System.Windows.Forms.Label
        Me.ButtonThumbs = New System.Windows.Forms.Button
        Me.ButtonDisableThumbs = New System.Windows.Forms.Button
        Me.TextUtility = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.GroupBoxPages.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBoxThumbnails.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuView, Me.MenuPages, Me.MenuHelpMain})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuOpen, Me.MenuNext, Me.MenuPrior, Me.MenuItem1, Me.MenuPrint, Me.MenuPDF, Me.MenuEmail, Me.MenuItem13, Me.MenuRecent1, Me.MenuRecent2, Me.MenuRecent3, Me.MenuRecent4, Me.MenuRecent5, Me.MenuItem2, Me.MenuExit})
        Me.MenuFile.Text = "&File"
        '
        'MenuOpen
        '
        Me.MenuOpen.Index = 0
        Me.MenuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuOpen.Text = "&Open..."
        '
        'MenuNext
        '
        Me.MenuNext.Enabled = False
        Me.MenuNext.Index = 1
        Me.MenuNext.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MenuNext.Text = "&Next file"
        '
        'MenuPrior
        '
        Me.MenuPrior.Enabled = False
        Me.MenuPrior.Index = 2
        Me.MenuPrior.Shortcut = System.Windows.Forms.Shortcut.F4
        Me.MenuPrior.Text = "P&rior file"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MenuPrint
        '
        Me.MenuPrint.Enabled = False
        Me.MenuPrint.Index = 4
        Me.MenuPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuPrint.Text = "&Print..."
        '
        'MenuPDF
        '
        Me.MenuPDF.Enabled = False
        Me.MenuPDF.Index = 5
        Me.MenuPDF.Text = "Save as P&DF..."
        '
        'MenuEmail
        '
        Me.MenuEmail.Index = 6
        Me.MenuEmail.Text = "&E-mail..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 7
        Me.MenuItem13.Text = "-"
        Me.MenuItem13.Visible = False
        '
        'MenuRecent1
        '
        Me.MenuRecent1.Index = 8
        Me.MenuRecent1.Visible = False
        '
        'MenuRecent2
        '
        Me.MenuRecent2.Index = 9
        Me.MenuRecent2.Visible = False
        '
        'MenuRecent3
        '
        Me.MenuRecent3.Index = 10
        Me.MenuRecent3.Visible = False
        '
        'MenuRecent4
        '
        Me.MenuRecent4.Index = 11
        Me.MenuRecent4.Visible = False
        '
        'MenuRecent5
        '
        Me.MenuRecent5.Index = 12
        Me.MenuRecent5.Visible = False
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 13
        Me.MenuItem2.Text = "-"
        '
        'MenuExit
        '
        Me.MenuExit.Index = 14
        Me.MenuExit.Text = "E&xit"
        '
        'MenuView
        '
        Me.MenuView.Enabled = False
        Me.MenuView.Index = 1
        Me.MenuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuRotate90, Me.MenuRotate270, Me.MenuItem7, Me.MenuActual, Me.MenuFit, Me.MenuWidth, Me.MenuZoomIn, Me.MenuZoomOut, Me.MenuItem21, Me.MenuInfo})
        Me.MenuView.Text = "&View"
        '
        'MenuRotate90
        '
        Me.MenuRotate90.Index = 0
        Me.MenuRotate90.Shortcut = System.Windows.Forms.Shortcut.F8
        Me.MenuRotate90.Text = "Rotate &90°"
        '
        'MenuRotate270
        '
        Me.MenuRotate270.Index = 1
        Me.MenuRotate270.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.MenuRotate270.Text = "Rotate &270°"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "-"
        '
        'MenuActual
        '
        Me.MenuActual.Index = 3
        Me.MenuActual.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.MenuActual.Text = "&Actual size"
        '
        'MenuFit
        '
        Me.MenuFit.Index = 4
        Me.MenuFit.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.MenuFit.Text = "&Fit page"
        '
        'MenuWidth
        '
        Me.MenuWidth.Index = 5
        Me.MenuWidth.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.MenuWidth.Text = "Fit &width"
        '
        'MenuZoomIn
        '
        Me.MenuZoomIn.Index = 6
        Me.MenuZoomIn.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.MenuZoomIn.Text = "Zoom &in"
        '
        'MenuZoomOut
        '
        Me.MenuZoomOut.Index = 7
        Me.MenuZoomOut.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.MenuZoomOut.Text = "Zoom &out"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 8
        Me.MenuItem21.Text = "-"
        '
        'MenuInfo
        '
        Me.MenuInfo.Index = 9
        Me.MenuInfo.Text = "Image i&nfo..."
        '
        'MenuPages
        '
        Me.MenuPages.Enabled = False
        Me.MenuPages.Index = 2
        Me.MenuPages.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFirstPage, Me.MenuPriorPage, Me.MenuNextPage, Me.MenuLastPage, Me.MenuSelectPage, Me.MenuItem3, Me.MenuEnableThumbs})
        Me.MenuPages.Text = "&Pages"
        '
        'MenuFirstPage
        '
        Me.MenuFirstPage.Index = 0
        Me.MenuFirstPage.Text = "&First page"
        '
        'MenuPriorPage
        '
        Me.MenuPriorPage.Index = 1
        Me.MenuPriorPage.Text = "&Prior page"
        '
        'MenuNextPage
        '
        Me.MenuNextPage.Index = 2
        Me.MenuNextPage.Text = "&Next page"
        '
        'MenuLastPage
        '
        Me.MenuLastPage.Index = 3
        Me.MenuLastPage.Text = "&Last page"
        '
        'MenuSelectPage
        '
        Me.MenuSelectPage.Index = 4
        Me.MenuSelectPage.Text = "&Select page..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "-"
        '
        'MenuEnableThumbs
        '
        Me.MenuEnableThumbs.Index = 6
        Me.MenuEnableThumbs.Text = "&Thumbnails"
        '
        'MenuHelpMain
        '
        Me.MenuHelpMain.Index = 3
        Me.MenuHelpMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHelp, Me.MenuAbout})
        Me.MenuHelpMain.Text = "&Help"
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 0
        Me.MenuHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuHelp.Text = "&Help..."
        '
        'MenuAbout
        '
        Me.MenuAbout.Index = 1
        Me.MenuAbout.Text = "&About..."
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Location = New System.Drawing.Point(6, 8)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.Size = New System.Drawing.Size(47, 28)
        Me.ButtonOpen.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.ButtonOpen, "Open file (Ctrl+O)")
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Enabled = False
        Me.ButtonPrint.Location = New System.Drawing.Point(54, 8)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(47, 28)
        Me.ButtonPrint.Text = "Print"
        Me.ToolTip1.SetToolTip(Me.ButtonPrint, "Print (Ctrl+P)")
        '
        'ButtonPDF
        '
        Me.ButtonPDF.Enabled = False
        Me.ButtonPDF.Location = New System.Drawing.Point(102, 8)
        Me.ButtonPDF.Name = "ButtonPDF"
        Me.ButtonPDF.Size = New System.Drawing.Size(47, 28)
        Me.ButtonPDF.Text = "PDF"
        Me.ToolTip1.SetToolTip(Me.ButtonPDF, "Save as PDF")
        '
        'ButtonPrior
        '
        Me.ButtonPrior.Enabled = False
        Me.ButtonPrior.Location = New System.Drawing.Point(6, 40)
        Me.ButtonPrior.Name = "ButtonPrior"
        Me.ButtonPrior.Size = New System.Drawing.Size(71, 28)
        Me.ButtonPrior.Text = "Prior file"
        Me.ToolTip1.SetToolTip(Me.ButtonPrior, "Prior file (F4)")
        '
        'ButtonNext
        '
        Me.ButtonNext.Enabled = False
        Me.ButtonNext.Location = New System.Drawing.Point(78, 40)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(71, 28)
        Me.ButtonNext.Text = "Next file"
        Me.ToolTip1.SetToolTip(Me.ButtonNext, "Next file (F5)")
        '
        'ButtonRotate270
        '
        Me.ButtonRotate270.Enabled = False
        Me.ButtonRotate270.Location = New System.Drawing.Point(6, 72)
        Me.ButtonRotate270.Name = "ButtonRotate270"
        Me.ButtonRotate270.Size = New System.Drawing.Size(71, 28)
        Me.ButtonRotate270.Text = "Rotate 270"
        Me.ToolTip1.SetToolTip(Me.ButtonRotate270, "Rotate 270° (F7)")
        '
        'ButtonRotate90
        '
        Me.ButtonRotate90.Enabled = False
        Me.ButtonRotate90.Location = New System.Drawing.Point(78, 72)
        Me.ButtonRotate90.Name = "ButtonRotate90"
        Me.ButtonRotate90.Size = New System.Drawing.Size(71, 28)
        Me.ButtonRotate90.Text = "Rotate 90"
        Me.ToolTip1.SetToolTip(Me.ButtonRotate90, "Rotate 90° (F8)")
        '
        'ButtonActual
        '
        Me.ButtonActual.Enabled = False
        Me.ButtonActual.Location = New System.Drawing.Point(6, 122)
        Me.ButtonActual.Name = "ButtonActual"
        Me.ButtonActual.Size = New System.Drawing.Size(47, 28)
        Me.ButtonActual.Text = "Actual"
        Me.ToolTip1.SetToolTip(Me.ButtonActual, "Actual size (Ctrl+A)")
        '
        'ButtonFit
        '
        Me.ButtonFit.Enabled = False
        Me.ButtonFit.Location = New System.Drawing.Point(54, 122)
        Me.ButtonFit.Name = "ButtonFit"
        Me.ButtonFit.Size = New System.Drawing.Size(47, 28)
        Me.ButtonFit.Text = "Fit"
        Me.ToolTip1.SetToolTip(Me.ButtonFit, "Fit page (Ctrl+F)")
        '
        'ButtonWidth
        '
        Me.ButtonWidth.Enabled = False
        Me.ButtonWidth.Location = New System.Drawing.Point(102, 122)
        Me.ButtonWidth.Name = "ButtonWidth"
        Me.ButtonWidth.Size = New System.Drawing.Size(47, 28)
        Me.ButtonWidth.Text = "Width"
        Me.ToolTip1.SetToolTip(Me.ButtonWidth, "Fit width (Ctrl+W)")
        '
        'ButtonZoomIn
        '
        Me.ButtonZoomIn.Enabled = False
        Me.ButtonZoomIn.Location = New System.Drawing.Point(6, 158)
        Me.ButtonZoomIn.Name = "ButtonZoomIn"
        Me.ButtonZoomIn.Size = New System.Drawing.Size(47, 28)
        Me.ButtonZoomIn.Text = "In"
        Me.ToolTip1.SetToolTip(Me.ButtonZoomIn, "Zoom in (F3)")
        '
        'ButtonZoomOut
        '
        Me.ButtonZoomOut.Enabled = False
        Me.ButtonZoomOut.Location = New System.Drawing.Point(54, 158)
        Me.ButtonZoomOut.Name = "ButtonZoomOut"
        Me.ButtonZoomOut.Size = New System.Drawing.Size(47, 28)
        Me.ButtonZoomOut.Text = "Out"
        Me.ToolTip1.SetToolTip(Me.ButtonZoomOut, "Zoom out (F2)")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 16)
        Me.Label1.Text = "Zoom"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 256)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 16)
        Me.Label2.Text = "Overview"
        '
        'Marker
        '
        Me.Marker.BackColor = System.Drawing.Color.Blue
        Me.Marker.Location = New System.Drawing.Point(6, 150)
        Me.Marker.Name = "Marker"
        Me.Marker.Size = New System.Drawing.Size(47, 4)
        '
        'GroupBoxPages
        '
        Me.GroupBoxPages.Controls.Add(Me.ButtonFirstPage)
        Me.GroupBoxPages.Controls.Add(Me.ButtonPriorPage)
        Me.GroupBoxPages.Controls.Add(Me.ComboBoxPages)
        Me.GroupBoxPages.Controls.Add(Me.ButtonNextPage)
        Me.GroupBoxPages.Controls.Add(Me.ButtonLastPage)
        Me.GroupBoxPages.Location = New System.Drawing.Point(4, 196)
        Me.GroupBoxPages.Name = "GroupBoxPages"
        Me.GroupBoxPages.Size = New System.Drawing.Size(148, 52)
        Me.GroupBoxPages.TabStop = False
        Me.GroupBoxPages.Text = "Pages"
        Me.GroupBoxPages.Visible = False
        '
        'ButtonFirstPage
        '
        Me.ButtonFirstPage.Location = New System.Drawing.Point(5, 19)
        Me.ButtonFirstPage.Name = "ButtonFirstPage"
        Me.ButtonFirstPage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonFirstPage.Text = "|<"
        '
        'ButtonPriorPage
        '
        Me.ButtonPriorPage.Location = New System.Drawing.Point(29, 19)
        Me.ButtonPriorPage.Name = "ButtonPriorPage"
        Me.ButtonPriorPage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonPriorPage.Text = "<"
        '
        'ComboBoxPages
        '
        Me.ComboBoxPages.Location = New System.Drawing.Point(54, 20)
        Me.ComboBoxPages.Name = "ComboBoxPages"
        Me.ComboBoxPages.Size = New System.Drawing.Size(40, 21)
        '
        'ButtonNextPage
        '
        Me.ButtonNextPage.Location = New System.Drawing.Point(95, 19)
        Me.ButtonNextPage.Name = "ButtonNextPage"
        Me.ButtonNextPage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonNextPage.Text = ">"
        '
        'ButtonLastPage
        '
        Me.ButtonLastPage.Location = New System.Drawing.Point(119, 19)
        Me.ButtonLastPage.Name = "ButtonLastPage"
        Me.ButtonLastPage.Size = New System.Drawing.Size(24, 24)
        Me.ButtonLastPage.Text = ">|"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(6, 274)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(146, 146)
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RichTextBoxAd)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(161, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(660, 660)
        '
        'RichTextBoxAd
        '
        Me.RichTextBoxAd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxAd.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBoxAd.Name = "RichTextBoxAd"
        Me.RichTextBoxAd.ReadOnly = True
        Me.RichTextBoxAd.Size = New System.Drawing.Size(660, 100)
        Me.RichTextBoxAd.Text = ""
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox2.TabStop = False
        '
        'HScrollBar2
        '
        Me.HScrollBar2.Location = New System.Drawing.Point(161, 666)
        Me.HScrollBar2.Name = "HScrollBar2"
        Me.HScrollBar2.Size = New System.Drawing.Size(660, 17)
        Me.HScrollBar2.Visible = False
        '
        'VScrollBar2
        '
        Me.VScrollBar2.Location = New System.Drawing.Point(821, 6)
        Me.VScrollBar2.Name = "VScrollBar2"
        Me.VScrollBar2.Size = New System.Drawing.Size(17, 660)
        Me.VScrollBar2.Visible = False
        '
        'GroupBoxThumbnails
        '
        Me.GroupBoxThumbnails.Controls.Add(Me.ButtonThumbnails)
        Me.GroupBoxThumbnails.Controls.Add(Me.Page1)
        Me.GroupBoxThumbnails.Controls.Add(Me.Page2)
        Me.GroupBoxThumbnails.Controls.Add(Me.Page3)
        Me.GroupBoxThumbnails.Controls.Add(Me.Page4)
        Me.GroupBoxThumbnails.Controls.Add(Me.Page5)
        Me.GroupBoxThumbnails.Controls.Add(Me.VScrollBar3)
        Me.GroupBoxThumbnails.Controls.Add(Me.marker2)
        Me.GroupBoxThumbnails.Location = New System.Drawing.Point(859, 0)
        Me.GroupBoxThumbnails.Name = "GroupBoxThumbnails"
        Me.GroupBoxThumbnails.Size = New System.Drawing.Size(153, 666)
        Me.GroupBoxThumbnails.TabStop = False
        Me.GroupBoxThumbnails.Visible = False
        '
        'ButtonThumbnails
        '
        Me.ButtonThumbnails.Location = New System.Drawing.Point(6, 14)
        Me.ButtonThumbnails.Name = "ButtonThumbnails"
        Me.ButtonThumbnails.Size = New System.Drawing.Size(55, 24)
        Me.ButtonThumbnails.Text = "Refresh"
        '
        'Page1
        '
        Me.Page1.Location = New System.Drawing.Point(6, 46)
        Me.Page1.Name = "Page1"
        Me.Page1.Size = New System.Drawing.Size(120, 120)
        Me.Page1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Page1.TabStop = False
        '
        'Page2
        '
        Me.Page2.Location = New System.Drawing.Point(6, 170)
        Me.Page2.Name = "Page2"
        Me.Page2.Size = New System.Drawing.Size(120, 120)
        Me.Page2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Page2.TabStop = False
        '
        'Page3
        '
        Me.Page3.Location = New System.Drawing.Point(6, 294)
        Me.Page3.Name = "Page3"
        Me.Page3.Size = New System.Drawing.Size(120, 120)
        Me.Page3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Page3.TabStop = False
        '
        'Page4
        '
        Me.Page4.Location = New System.Drawing.Point(6, 416)
        Me.Page4.Name = "Page4"
        Me.Page4.Size = New System.Drawing.Size(120, 120)
        Me.Page4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Page4.TabStop = False
        '
        'Page5
        '
        Me.Page5.Location = New System.Drawing.Point(6, 540)
        Me.Page5.Name = "Page5"
        Me.Page5.Size = New System.Drawing.Size(120, 120)
        Me.Page5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Page5.TabStop = False
        '
        'VScrollBar3
        '
        Me.VScrollBar3.Location = New System.Drawing.Point(129, 46)
        Me.VScrollBar3.Name = "VScrollBar3"
        Me.VScrollBar3.Size = New System.Drawing.Size(17, 614)
        '
        'marker2
        '
        Me.marker2.BackColor = System.Drawing.Color.Blue
        Me.marker2.Location = New System.Drawing.Point(5, 46)
        Me.marker2.Name = "marker2"
        Me.marker2.Size = New System.Drawing.Size(124, 120)
        Me.marker2.Visible = False
        '
        'ButtonThumbs
        '
        Me.ButtonThumbs.Location = New System.Drawing.Point(859, 8)
        Me.ButtonThumbs.Name = "ButtonThumbs"
        Me.ButtonThumbs.Size = New System.Drawing.Size(100, 24)
        Me.ButtonThumbs.Text = "Thumbnails"
        Me.ButtonThumbs.Visible = False
        '
        'ButtonDisableThumbs
        '
        Me.ButtonDisableThumbs.Location = New System.Drawing.Point(922, 14)
        Me.ButtonDisableThumbs.Name = "ButtonDisableThumbs"
        Me.ButtonDisableThumbs.Size = New System.Drawing.Size(80, 24)
        Me.ButtonDisableThumbs.Text = "Hide"
        Me.ButtonDisableThumbs.Visible = False
        '
        'TextUtility
        '
        Me.TextUtility.Location = New System.Drawing.Point(6, -30)
        Me.TextUtility.Name = "TextUtility"
        Me.TextUtility.Size = New System.Drawing.Size(100, 20)
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(1016, 700)
        Me.Controls.Add(Me.ButtonThumbs)
        Me.Controls.Add(Me.ButtonDisableThumbs)
        Me.Controls.Add(Me.GroupBoxThumbnails)
        Me.Controls.Add(Me.HScrollBar2)
        Me.Controls.Add(Me.VScrollBar2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonOpen)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.ButtonPDF)
        Me.Controls.Add(Me.ButtonPrior)
        Me.Controls.Add(Me.ButtonNext)
        Me.Controls.Add(Me.ButtonRotate270)
        Me.Controls.Add(Me.ButtonRotate90)
        Me.Controls.Add(Me.ButtonActual)
        Me.Controls.Add(Me.ButtonFit)
        Me.Controls.Add(Me.ButtonWidth)
        Me.Controls.Add(Me.ButtonZoomIn)
        Me.Controls.Add(Me.ButtonZoomOut)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Marker)
        Me.Controls.Add(Me.GroupBoxPages)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TextUtility)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.GroupBoxPages.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBoxThumbnails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
