''' <summary>
''' The help window opened by Help > Help: what the viewer opens and its commands with their keys.
''' </summary>
Public Class FormHelp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The window's only child control, which fills the window and carries all of the help text.
    ''' </summary>
    Friend WithEvents LabelHelp As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds the window entirely in code. The label is created, set up and added before the form's
    ''' own size, name and title are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.LabelHelp = New System.Windows.Forms.Label
        ' Fill docking lets the label grow and shrink with the window, and the padding keeps the
        ' text 8 pixels off each edge.
        Me.LabelHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelHelp.Padding = New System.Windows.Forms.Padding(8)
        ' A doubled vbCrLf leaves a blank line between the menu sections, and two leading spaces
        ' indent each command under its menu.
        Me.LabelHelp.Text = "The viewer opens single and multi-page TIFF files (not LZW compressed), JPEG, PNG and BMP files." & vbCrLf & vbCrLf & _
            "File" & vbCrLf & _
            "  Open (Ctrl+O): choose one or more files; the first by name is shown." & vbCrLf & _
            "  Next file (F5), Prior file (F4): step through the files chosen." & vbCrLf & _
            "  Print (Ctrl+P): print pages at their physical size." & vbCrLf & _
            "  Save as PDF: not available in this version." & vbCrLf & _
            "  E-mail: hand the file to the mail program." & vbCrLf & _
            "  The last files opened are listed above Exit." & vbCrLf & vbCrLf & _
            "View" & vbCrLf & _
            "  Rotate 90° (F8), Rotate 270° (F7)" & vbCrLf & _
            "  Actual size (Ctrl+A), Fit page (Ctrl+F), Fit width (Ctrl+W)" & vbCrLf & _
            "  Zoom in (F3), Zoom out (F2)" & vbCrLf & _
            "  Image info: type, size, resolution and pixel format." & vbCrLf & _
            "  Drag the rectangle in the overview to move through a large page." & vbCrLf & vbCrLf & _
            "Pages" & vbCrLf & _
            "  First, Prior, Next and Last page, Select page; the page box and buttons do the same." & vbCrLf & _
            "  Thumbnails: show or hide the thumbnails; click one to open its page." & vbCrLf & vbCrLf & _
            "Help" & vbCrLf & _
            "  Help (F1), About"
        ' The client area is 520 by 400 pixels, and a Label does not scroll, so text longer than
        ' this is cut off at the bottom.
        Me.ClientSize = New System.Drawing.Size(520, 400)
        Me.Controls.Add(Me.LabelHelp)
        Me.Name = "FormHelp"
        Me.Text = "Help"
    End Sub

End Class
