Option Strict Off
Option Explicit On
Imports System.Diagnostics
Imports System.Drawing.Printing
Imports System.Reflection
Imports Bririlor

''' <summary>
''' The device stand-in on a pseudo-terminal that TALRETOR_COM1 names, answering A1 and A2 with
''' one B1 and one B2 line: channels 1-7 read 25, 50, 75, 100, 25, 50, 75; 8, 9 and 10 read 50,
''' 50 and 100. Stopped by its process id.
''' </summary>
Public Class Device
    Implements IDisposable
    Public Shared ReadOnly Root As String = FindRoot()
    ''' <summary>
    ''' The link path carries this process's id, so test runs in separate processes each get their
    ''' own device and reply file.
    ''' </summary>
    Public ReadOnly Com1 As String = Path.Combine(Path.GetTempPath(), "bririlor-com1-" & Process.GetCurrentProcess().Id)
    Private ReadOnly proc As Process

    Public Sub New()
        Dim replies As String = Com1 & ".txt"
        ' The reply file must exist before the script starts because its path is one of the
        ' script's arguments. Using the divisors the Timer1ParsesB1AndB2Lines summary gives, 10581
        ' / 423.24 = 25, 42324 / 423.24 = 100, (12031 - 10496) / 30.7 = 50, (2607 - 1102) / 30.1 =
        ' 50 and (5265 - 926) / 43.39 = 100, which are the channel values the class summary lists.
        File.WriteAllLines(replies, New String() {"B1-10581-21162-31743-42324-10581-21162-31743-12031", "B2-2607-5265-"})
        ' Each path is wrapped in quotes so a temp folder with spaces still reaches the script as
        ' one argument.
        Dim info As New ProcessStartInfo("python3", """" & Path.Combine(Root, "stubs/serial-device/serial-device.py") & """ """ & replies & """ """ & Com1 & """")
        info.UseShellExecute = False
        ' The constructor's ReadLine needs standard output redirected; without redirection,
        ' reading StandardOutput throws instead of waiting for the pid.
        info.RedirectStandardOutput = True
        proc = Process.Start(info)
        ' The pid comes once the link to the pseudo-terminal is made.
        proc.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' WaitForExit follows Kill so the files below are only deleted once the script has ended.
        proc.Kill()
        proc.WaitForExit()
        ' Killed outright, it leaves its link behind.
        File.Delete(Com1)
        File.Delete(Com1 & ".txt")
    End Sub

    Private Shared Function FindRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        ' The search climbs one folder per pass from the test binaries' folder until the stub
        ' script is found.
        While Not File.Exists(Path.Combine(d, "stubs/serial-device/serial-device.py"))
            ' BaseDirectory ends in '/', and GetDirectoryName("/a/b/") gives "/a/b" back, so the
            ' slash is trimmed first to actually move up a level.
            d = Path.GetDirectoryName(d.TrimEnd("/"c))
        End While
        Return d
    End Function
End Class

''' <summary>
''' The jobs of the program, each through Form1 created as Main creates it, shown (so Load runs),
''' in a fresh working folder that takes its c:\ files. The timers are stopped and their handlers
''' called here, one call per tick.
''' </summary>
Public Class ProgramTests
    Implements IClassFixture(Of Device), IDisposable
    ''' <summary>
    ''' xUnit builds one Device per test class and hands it to every test, so all tests share one
    ''' running stub.
    ''' </summary>
    Private ReadOnly device As Device
    ''' <summary>
    ''' This is read at construction, before the folder change below, so Dispose can return to it.
    ''' </summary>
    Private ReadOnly home As String = Environment.CurrentDirectory
    ''' <summary>
    ''' xUnit creates a new instance for each test, so each test gets its own empty folder.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "bririlor-" & Guid.NewGuid().ToString("N"))
    Private f As Form1

    Public Sub New(ByVal d As Device)
        device = d
        ' This is set before any Form1 exists, so the form finds the device's link; P10 points it
        ' elsewhere before starting.
        Environment.SetEnvironmentVariable("TALRETOR_COM1", d.Com1)
        Directory.CreateDirectory(work)
        Environment.CurrentDirectory = work
        ' The path is resolved against the working folder set just above. The record holds two
        ' rows, each an SN followed by ten channel values, which P8 and P9 read back.
        File.WriteAllText("c:\data_talnoro\anlik\7.txt", "1;10.5;20;30;40;50;60;70;100;200;300;" & vbCrLf & "2;11;21;31;41;51;61;71;110;210;310;" & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing Then f.Dispose()
        ' The folder is restored before the delete, so the next test captures the original folder
        ' as home rather than a removed one.
        Environment.CurrentDirectory = home
        Directory.Delete(work, True)
    End Sub

    Private Sub Start()
        f = New Form1()
        ' Both timers are stopped before Show, so no tick fires on its own and handlers run only
        ' through Tick.
        f.Timer1.Enabled = False
        f.Timer3.Enabled = False
        f.Show()
    End Sub

    ''' <summary>
    ''' Starts the form and turns the port switch on, which makes recording (ToggleSwitch2, Kaydet) and
    ''' the table (ToggleSwitch3) usable; those are then set as asked.
    ''' </summary>
    Private Sub StartPolling(ByVal recording As Boolean, ByVal table As Boolean)
        Start()
        f.ToggleSwitch1.InputValue = True
        ' And (not AndAlso) evaluates all three, and all must be true.
        Assert.True(f.ToggleSwitch2.Enabled And f.ToggleSwitch3.Enabled And f.Button4.Enabled)
        f.ToggleSwitch2.InputValue = recording
        f.ToggleSwitch3.InputValue = table
    End Sub

    Private Sub Tick(ByVal handler As String, Optional ByVal n As Integer = 1)
        ' Tick handlers are private instance methods, so they are found by name through
        ' reflection.
        Dim m As MethodInfo = GetType(Form1).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic)
        For i As Integer = 1 To n
            ' Timer1 is passed as the sender for every handler, Timer3_Tick included.
            m.Invoke(f, New Object() {f.Timer1, EventArgs.Empty})
        Next
    End Sub

    Private Function Channel(ByVal n As Integer) As Double
        ' The lookup by key searches only the form's own Controls collection.
        Return CType(f.Controls("NumericText" & n), TalroRix.UI.NumericText).Value
    End Function

    Private Function Cell(ByVal r As Integer, ByVal c As Integer) As String
        ' Moving the grid's current cell is how the FlexGrid exposes a cell's text; the cursor
        ' stays there afterwards.
        f.AxMSFlexGrid1.Row = r
        f.AxMSFlexGrid1.Col = c
        Return f.AxMSFlexGrid1.Text
    End Function

    ''' <summary>Prints through Form1's page handler into a preview; gives the page count, stopping at 5.</summary>
    Private Function Pages(ByVal handler As String) As Integer
        Dim n As Integer = 0
        Dim pd As New PrintDocument()
        ' The preview controller renders pages in memory, so no printer is involved.
        pd.PrintController = New PreviewPrintController()
        ' Form1's handler is attached first, so the counter runs after it on each page. At the
        ' fifth page the counter forces HasMorePages off, so a handler that never stops still
        ' yields 5.
        AddHandler pd.PrintPage, [Delegate].CreateDelegate(GetType(PrintPageEventHandler), f, handler)
        AddHandler pd.PrintPage, Sub(s, e)
                                     n += 1
                                     If n = 5 Then e.HasMorePages = False
                                 End Sub
        pd.Print()
        Return n
    End Function

    ''' <summary>Runs act, closing the message box it opens; gives that box's text, or "".</summary>
    Private Function Message(ByVal act As Action) As String
        ' The message box blocks act, but its modal loop still processes messages, so this timer's
        ' ticks run while the box is up.
        Dim text As String = ""
        Dim t As New Timer()
        t.Interval = 200
        AddHandler t.Tick, Sub()
                               ' The open forms are copied first because closing one changes
                               ' Application.OpenForms during the loop.
                               For Each o As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                                   If o.GetType().Name = "MessageBoxForm" Then
                                       text = o.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
                                       o.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        act()
        ' If act opened no box, text is still "" here.
        t.Dispose()
        Return text
    End Function

    <Fact>
    Public Sub P1_TheWindowOpensWithItsControlsAndOnlyThePortSwitchUsable()
        Start()
        Assert.Equal("Bralario Kontrol Sistemleri", f.Text)
        Assert.NotNull(f.PictureBox11.Image)
        Assert.Equal("KANAL10", Cell(0, 10))
        Assert.True(f.ToggleSwitch1.Enabled)
        Assert.False(f.ToggleSwitch2.Enabled Or f.ToggleSwitch3.Enabled Or f.Button4.Enabled)
    End Sub

    <Fact>
    Public Sub P2_DemoFeedsTheChannelsBarsAndCharts()
        Start()
        f.ToggleSwitch4.InputValue = True
        ' Six demo ticks give channel 1 the value 6, matching P10 where one tick gives 1.
        Tick("Timer3_Tick", 6)
        Assert.Equal(6.0, Channel(1))
        Assert.Equal(6.6, f.StripChart2.Value, 6)
        Assert.Equal(9D, f.BarMeter10.Value)
    End Sub

    <Fact>
    Public Sub P3_LivePollingParsesTheDevicesRepliesIntoTheChannels()
        StartPolling(False, False)
        ' The first tick gets the B1 reply and the second the B2 reply, so TextBox1 ends with the
        ' B2 line.
        Tick("Timer1_Tick", 2)
        Assert.Equal("B2-2607-5265-", f.TextBox1.Text)
        Assert.Equal(New Double() {25, 50, 75, 100, 25, 50, 75, 50, 50, 100}, Enumerable.Range(1, 10).Select(AddressOf Channel).ToArray())
        ' Channel 3 gets 31743 / 423.24 = 75.
        Assert.Equal(75D, f.BarMeter3.Value)
        Assert.Equal(100.0, f.StripChart10.Value)
    End Sub

    <Fact>
    Public Sub P4_KaydetWritesTheRecordedValuesToTheKanalFiles()
        StartPolling(True, False)
        ' Four ticks give two B1 and two B2 replies, so each kanal file gets two lines.
        Tick("Timer1_Tick", 4)
        f.Button4.PerformClick()
        Assert.Equal(New String() {"25", "25"}, File.ReadAllLines("c:\kanal_1.txt"))
        Assert.Equal(New String() {"100", "100"}, File.ReadAllLines("c:\kanal_10.txt"))
    End Sub

    <Fact>
    Public Sub P5_EachB2ReplyAddsAGridRowUnderTheHeader()
        StartPolling(False, True)
        ' Only the two B2 replies add rows, giving the header plus rows 1 and 2.
        Tick("Timer1_Tick", 4)
        Assert.Equal(3, f.AxMSFlexGrid1.Rows)
        Assert.Equal(New String() {"SN", "1", "2"}, {Cell(0, 0), Cell(1, 0), Cell(2, 0)})
        Assert.Equal(New String() {"KANAL1", "25", "100"}, {Cell(0, 1), Cell(1, 1), Cell(2, 10)})
    End Sub

    <Fact>
    Public Sub P6_ClearResetsChartsBuffersAndGrid()
        StartPolling(True, True)
        Tick("Timer1_Tick", 2)
        f.Button2.PerformClick()
        Assert.Equal(1, f.AxMSFlexGrid1.Rows)
        ' Late binding under Option Strict Off reads Count from the chart's private point list.
        Assert.Equal(0, GetType(TalroRix.VI.StripChart).GetField("m_points", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f.StripChart1).Count)
        Tick("Timer1_Tick", 2)
        f.Button4.PerformClick()
        ' Only the two ticks after the clear are recorded, so the earlier buffer was emptied too.
        Assert.Equal(New String() {"25"}, File.ReadAllLines("c:\kanal_1.txt"))
    End Sub

    <Fact>
    Public Sub P7_DetayShowsTheGridPanelAndTemizleClearsIt()
        Start()
        f.Button8.PerformClick()
        Assert.True(f.Panel2.Visible)
        ' Extra rows are set directly to give Temizle something to clear.
        f.AxMSFlexGrid1.Rows = 4
        f.Button10.PerformClick()
        Assert.Equal(1, f.AxMSFlexGrid1.Rows)
        Assert.Equal("", Cell(0, 0))
    End Sub

    <Fact>
    Public Sub P8_KayitGetirFillsTheGridFromTheChosenRecord()
        Start()
        ' The only entry is the name of the record file written in the constructor, without its
        ' extension.
        Assert.Equal(New Object() {"7"}, f.ComboBox1.Items.Cast(Of Object)().ToArray())
        f.ComboBox1.SelectedIndex = 0
        f.Button6.PerformClick()
        Assert.Equal(3, f.AxMSFlexGrid1.Rows)
        Assert.Equal(New String() {"SN", "10.5", "310"}, {Cell(0, 0), Cell(1, 1), Cell(2, 10)})
    End Sub

    <Fact>
    Public Sub P9_YazdirPrintsTheRecordOrSaysTheFileIsMissing()
        Dim pdfs As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(pdfs)
        Dim before As Integer = Directory.GetFiles(pdfs).Length
        Start()
        f.Button8.PerformClick()
        ' With no record chosen yet, the print fails and the box shows the file error.
        Assert.Contains("Could not find file", Message(AddressOf f.Button9.PerformClick))
        f.ComboBox1.SelectedIndex = 0
        ' With a record chosen, no box appears and the job goes to the PDF printer.
        Assert.Equal("", Message(AddressOf f.Button9.PerformClick))
        ' cups-pdf writes the PDF a moment later.
        Dim text As String = ""
        For i As Integer = 1 To 100
            ' Files are sorted by write time and those present before are skipped, so only newly
            ' written PDFs are read.
            Dim made As String() = Directory.GetFiles(pdfs).OrderBy(Function(p) File.GetLastWriteTime(p)).Skip(before).ToArray()
            If made.Length > 0 Then
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & made(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                text = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ' Reading repeats until the text shows the table header, covering a PDF that is
                ' not yet fully written. The wait is at most 100 × 200 ms.
                If text.Contains("KANAL") Then Exit For
            End If
            Threading.Thread.Sleep(200)
        Next
        Assert.Contains("SN", text)
        ' This matches row 1 of the record laid out as columns.
        Assert.Matches("1 +10\.5 +20 +30", text)
    End Sub

    ''' <summary>The grid table, and a chart whose range boxes are empty, each print one page.</summary>
    <Theory>
    <InlineData("printtext1")>
    <InlineData("printtext")>
    Public Sub TheGridTableAndAChartWithAnEmptyRangePrintOnePage(ByVal handler As String)
        Start()
        ' Three values go into the list box the chart printout draws from.
        f.ListBox1.Items.AddRange(New Object() {"100", "200", "300"})
        Assert.Equal(1, Pages(handler))
    End Sub

    <Fact>
    Public Sub P10_WithNoDeviceTheSerialBlocksReportToErrorCatcher1AndTheWindowGoesOn()
        ' The port path names a file that never exists in the fresh folder.
        Environment.SetEnvironmentVariable("TALRETOR_COM1", Path.Combine(work, "none"))
        StartPolling(False, False)
        Dim errors As New List(Of String)
        ' Every change of the catcher's text records its latest error.
        AddHandler f.ErrorCatcher1.TextChanged, Sub() errors.Add(f.ErrorCatcher1.LastError)
        Tick("Timer1_Tick")
        Assert.Contains(errors, Function(e) e.Contains("SerialOpen1"))
        Assert.Equal(0.0, Channel(1))
        f.ToggleSwitch4.InputValue = True
        Tick("Timer3_Tick")
        ' Demo mode still runs after the serial failure.
        Assert.Equal(1.0, Channel(1))
    End Sub

    ''' <summary>
    ''' Timer1's parsing, with Button1 disabled so that the reply set in TextBox1 stays: fields of
    ''' B1 scale by 423.24 (capped at 100), the last by (x - 10496) / 30.7; B2 by (x - 1102) / 30.1
    ''' and (x - 926) / 43.39. A field over five characters, empty or not a number, or a missing dash
    ''' ends the parse there.
    ''' </summary>
    <Theory>
    <InlineData("B1-50000-21162-31743-42324-10581-21162-31743-12031", 1, 100.0)>
    <InlineData("B1-50000-21162-31743-42324-10581-21162-31743-12031", 8, 50.0)>
    <InlineData("B2-2607-5265-", 9, 50.0)>
    <InlineData("B2-2607-5265-", 10, 100.0)>
    <InlineData("B1-10581-211620-31743-42324-10581-21162-31743-12031", 1, 25.0)>
    <InlineData("B1-10581-211620-31743-42324-10581-21162-31743-12031", 2, 0.0)>
    <InlineData("B1_10581-21162-31743-42324-10581-21162-31743-12031", 1, 0.0)>
    <InlineData("B2-2607-5265", 9, 50.0)>
    <InlineData("B2-2607-5265", 10, 0.0)>
    <InlineData("B1-10581--31743-42324-10581-21162-31743-12031", 1, 25.0)>
    <InlineData("B1-10581-21162-31743-42324-10581-21162-31743-x", 7, 75.0)>
    <InlineData("B2-26a7-5265-", 10, 0.0)>
    Public Sub Timer1ParsesB1AndB2Lines(ByVal reply As String, ByVal n As Integer, ByVal expected As Double)
        StartPolling(False, False)
        ' With Button1 disabled, the tick parses TextBox1 as set below instead of replacing it
        ' with a device reply.
        f.Button1.Enabled = False
        f.TextBox1.Text = reply
        Tick("Timer1_Tick")
        ' Worked cases: 50000 / 423.24 ≈ 118.1 is capped at 100. The six-character field 211620
        ' ends the parse, so channel 1 keeps 25 and channel 2 stays 0. Likewise "x" as the last B1
        ' field leaves channel 7 at 31743 / 423.24 = 75.
        Assert.Equal(expected, Channel(n))
    End Sub
End Class
