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

End Class
