Imports System.Drawing.Imaging
Imports System.Reflection
Imports Microsoft.Win32
Imports WindowsApplication2

''' <summary>
''' Starts Form1 as the program does and answers the modal boxes its commands show: a message box
''' is closed and its text kept in Boxes, any other dialog gets the next queued answer.
''' </summary>
Friend Module Harness
    Friend Const Key As String = "Software\Daldanor Inc\Imagistik\Settings"
    Friend Boxes As New List(Of String)
    Friend Answers As New Queue(Of Action(Of Form))
    Friend ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "viewer-tests")).FullName

    ''' <summary>
    ''' Shows a new Form1, with no saved settings unless keep, and waits for its first activation.
    ''' There the form opens Command(), which in the test host holds the host's own arguments, so
    ''' it shows msg3; that box is answered and dropped.
    ''' </summary>
    Friend Function Start(Optional ByVal keep As Boolean = False) As Form1
        If Not keep Then Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        Boxes.Clear() : Answers.Clear()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, AddressOf Answer
        t.Start()
        Dim f As New Form1
        AddHandler f.Disposed, Sub() t.Dispose()
        f.Show()
        Assert.True(Wait(Function() Boxes.Count > 0))
        Boxes.Clear()
        Return f
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" Then
                Boxes.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.Close() : Exit For
            ElseIf f.Modal Then
                ' A dialog with no answer left is closed, so that no test hangs on it.
                If Answers.Count > 0 Then Answers.Dequeue()(f) Else f.Close()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Lets the forms run until the condition holds, for at most 30 seconds.</summary>
    Friend Function Wait(ByVal condition As Func(Of Boolean)) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do Until condition() OrElse sw.ElapsedMilliseconds > 30000
            Application.DoEvents() : Threading.Thread.Sleep(10)
        Loop
        Application.DoEvents()
        Return condition()
    End Function

    Friend Function Find(Of T As Control)(ByVal root As Control, Optional ByVal text As String = Nothing) As T
        For Each c As Control In root.Controls
            If TypeOf c Is T AndAlso (text Is Nothing OrElse c.Text = text) Then Return c
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>Chooses the files in the open dialog through File > Open.</summary>
    Friend Sub Open(ByVal f As Form1, ByVal ParamArray files() As String)
        Answers.Enqueue(Sub(d)
                            ' The file name box is the empty one; the filter box shows the filter.
                            Find(Of ComboBox)(d, "").Text = String.Join(" ", files.Select(Function(s) """" & s & """"))
                            Find(Of Button)(d, "Open").PerformClick()
                        End Sub)
        f.MenuOpen.PerformClick()
    End Sub

    ''' <summary>Answers the InputBox of Pages > Select page with the text.</summary>
    Friend Sub SelectPage(ByVal f As Form1, ByVal text As String)
        Answers.Enqueue(Sub(d)
                            Find(Of TextBox)(d).Text = text
                            Find(Of Button)(d, "OK").PerformClick()
                        End Sub)
        f.MenuSelectPage.PerformClick()
    End Sub

    ''' <summary>File > Print, with a page range and copies chosen in the print dialog.</summary>
    Friend Sub Print(ByVal f As Form1, ByVal first As Integer, ByVal last As Integer, ByVal copies As Integer)
        Answers.Enqueue(Sub(d)
                            Find(Of RadioButton)(d, "Pa&ges").Checked = True
                            Dim range = Find(Of GroupBox)(d, "Print range").Controls.OfType(Of TextBox)().ToList()
                            range(0).Text = first : range(1).Text = last
                            Find(Of NumericUpDown)(d).Value = copies
                            Find(Of Button)(d, "OK").PerformClick()
                        End Sub)
        f.MenuPrint.PerformClick()
    End Sub

    ''' <summary>Starts the built program as a child on this display, with another home folder if given.</summary>
    Friend Function Child(ByVal args As String, Optional ByVal home As String = Nothing) As Process
        Dim si As New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """ " & args) With {.UseShellExecute = False}
        If home IsNot Nothing Then si.EnvironmentVariables("HOME") = home
        Return Process.Start(si)
    End Function

    ''' <summary>Runs xdotool and returns what it prints.</summary>
    Friend Function Xdo(ByVal args As String) As String
        Dim p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim out = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return out.Trim()
    End Function

    ''' <summary>The id of the first window whose title matches the pattern, once one shows.</summary>
    Friend Function Window(ByVal pattern As String) As String
        Dim id As String = ""
        Wait(Function()
                 id = Xdo("search --onlyvisible --name """ & pattern & """")
                 Return id <> ""
             End Function)
        Return id.Split(ChrW(10))(0)
    End Function

    ''' <summary>Raises a control's own event as a user's action does, e.g. Click or MouseMove.</summary>
    Friend Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Writes a TIFF by hand, as GDI+ here saves single uncompressed pages only: 8-bit grey pages,
    ''' page n filled with grey 40 * n; compression 5 codes them with LZW, and 4 makes white
    ''' bilevel pages coded with Group 4.
    ''' </summary>
    Friend Function Tiff(ByVal name As String, ByVal pages As Integer, Optional ByVal compression As Integer = 1, Optional ByVal w As Integer = 400, Optional ByVal h As Integer = 500, Optional ByVal dpi As Integer = 50) As String
        Dim file = Path.Combine(Dir, name)
        Using s As New BinaryWriter(IO.File.Create(file))
            s.Write(&H2A4949) : s.Write(8)
            For p = 1 To pages
                Dim data = Strip(compression, w * h, CByte(40 * p Mod 256))
                Dim at = CInt(s.BaseStream.Position)
                Dim tags = {256, 4, w, 257, 4, h, 258, 3, If(compression = 4, 1, 8), 259, 3, compression, 262, 3, If(compression = 4, 0, 1),
                    273, 4, at + 166, 277, 3, 1, 278, 4, h, 279, 4, data.Length, 282, 5, at + 150, 283, 5, at + 158, 296, 3, 2}
                s.Write(CShort(12))
                For i = 0 To 35 Step 3
                    s.Write(CShort(tags(i))) : s.Write(CShort(tags(i + 1))) : s.Write(1) : s.Write(tags(i + 2))
                Next
                s.Write(If(p = pages, 0, at + 166 + data.Length))
                s.Write(dpi) : s.Write(1) : s.Write(dpi) : s.Write(1)
                s.Write(data)
            Next
        End Using
        Return file
    End Function

    Private Function Strip(ByVal compression As Integer, ByVal size As Integer, ByVal grey As Byte) As Byte()
        ' Group 4: every white row under a white row is one V0 code, the bit 1.
        If compression = 4 Then Return Enumerable.Repeat(CByte(255), size \ 8).ToArray()
        If compression = 1 Then Return Enumerable.Repeat(grey, size).ToArray()
        ' LZW: 9-bit literal codes, a Clear code before every 250 so no longer codes are needed,
        ' and End Of Information, padded to whole bytes, an even number of them.
        Dim bits As New Text.StringBuilder
        For i = 0 To size - 1
            If i Mod 250 = 0 Then bits.Append(Convert.ToString(256, 2))
            bits.Append(Convert.ToString(grey, 2).PadLeft(9, "0"c))
        Next
        bits.Append(Convert.ToString(257, 2).PadLeft(9, "0"c)).Append("0"c, 16 - bits.Length Mod 8)
        Return Enumerable.Range(0, bits.Length \ 16 * 2).Select(Function(k) Convert.ToByte(bits.ToString(k * 8, 8), 2)).ToArray()
    End Function

    ''' <summary>Saves a grey picture in another format through GDI+.</summary>
    Friend Function Picture(ByVal name As String, ByVal format As ImageFormat, Optional ByVal w As Integer = 400, Optional ByVal h As Integer = 500) As String
        Dim file = Path.Combine(Dir, name)
        Using b As New Bitmap(w, h), g = Graphics.FromImage(b)
            g.Clear(Color.Gray)
            b.Save(file, format)
        End Using
        Return file
    End Function
End Module

''' <summary>Keeps the user's saved settings: read before the tests and written back after them.</summary>
Public Class SavedSettings
    Implements IDisposable
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly existed As Boolean

    Public Sub New()
        Using k = Registry.CurrentUser.OpenSubKey(Key)
            existed = k IsNot Nothing
            If existed Then
                For Each n In k.GetValueNames() : saved(n) = k.GetValue(n) : Next
            End If
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree(Key, False)
        If Not existed Then Return
        Using k = Registry.CurrentUser.CreateSubKey(Key)
            For Each v In saved : k.SetValue(v.Key, v.Value) : Next
        End Using
    End Sub
End Class

<CollectionDefinition("viewer")>
Public Class Viewer
    Implements ICollectionFixture(Of SavedSettings)
End Class
