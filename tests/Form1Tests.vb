''' <summary>
''' Drives Form1 as a user would, with the card's stand-in from stubs/ behind AngeloRTV.
''' </summary>
<TestFixture>
Public Class Form1Tests
    ''' <summary>
    ''' The window under test; each test builds a new one through OpenWindow, and CloseWindow closes
    ''' it after the test.
    ''' </summary>
    Private form As Form1

    <TearDown>
    Public Sub CloseWindow()
        ' A test that has already closed the window leaves it disposed, and the check skips
        ' calling Close on it again.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
        ' Setting the variable to Nothing removes it, so a port limit set by one test does not
        ' reach the next one.
        Environment.SetEnvironmentVariable("ANGELORTV_PORTS", Nothing)
    End Sub

    Private Sub OpenWindow()
        form = New Form1()
        form.Show()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' The search includes nested controls and takes the first match. An unknown name fails on
        ' the empty array, and a control of another type fails in CType.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Press(ByVal name As String)
        Find(Of Button)(name).PerformClick()
    End Sub

    Private Function Count(ByVal port As Integer) As Integer
        ' Val reads the leading digits and gives 0 for empty text, so "" gives 0 and "12" gives
        ' 12.
        Return CInt(Val(Find(Of TextBox)("textBox_C" & port).Text))
    End Function

    Private Function Counts() As Integer()
        Return Enumerable.Range(0, 4).Select(AddressOf Count).ToArray()
    End Function

    Private Function Box(ByVal port As Integer) As PictureBox
        ' The picture boxes are numbered from 1, so port 0 shows in pictureBox1.
        Return Find(Of PictureBox)("pictureBox" & (port + 1))
    End Function

    ''' <summary>
    ''' Pumps the window's messages until the condition holds, or for the time given.
    ''' </summary>
    Private Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            ' DoEvents lets the window handle its pending messages, so its controls can change
            ' while this thread waits. With a condition that is never true, WaitFor just pumps
            ' messages for the time given.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    Private Function AllCountPast(ByVal frames As Integer) As Boolean
        ' The test is strictly greater, so AllCountPast(1) needs every port at 2 or more.
        Return WaitFor(Function() Counts().All(Function(c) c > frames))
    End Function

    Private Function AllShow(ByVal width As Integer, ByVal height As Integer) As Boolean
        ' Both the image and the box must have the frame's size, for example 320 by 240.
        Return WaitFor(Function() Enumerable.Range(0, 4).All(
            Function(p) Box(p).Image IsNot Nothing AndAlso Box(p).Image.Size = New Size(width, height) AndAlso Box(p).Size = New Size(width, height)))
    End Function

    <Test>
    Public Sub OpeningStartsOnlyThePortsThatAnswer()
        Environment.SetEnvironmentVariable("ANGELORTV_PORTS", "2")
        OpenWindow()
        Assert.AreEqual("NTSC", Find(Of ComboBox)("comboBox_format").Text)
        Assert.IsTrue(Find(Of RadioButton)("radioButton_callback").Checked)
        Press("button_start")
        Assert.IsTrue(WaitFor(Function() Count(0) > 1 AndAlso Count(1) > 1))
        WaitFor(Function() False, 0.3)
        ' The two texts are joined so that a single assertion checks that both are empty.
        Assert.AreEqual("", Find(Of TextBox)("textBox_C2").Text & Find(Of TextBox)("textBox_C3").Text)
        Assert.IsNull(Box(2).Image)
    End Sub

    <Test>
    Public Sub StartShowsNtscFramesOnEveryPort()
        OpenWindow()
        Press("button_start")
        Assert.IsTrue(AllCountPast(1))
        Assert.IsTrue(AllShow(320, 240))
        Dim shown = Box(0).Image
        Assert.IsTrue(WaitFor(Function() Box(0).Image IsNot shown))
        ' Reading Width from a disposed Image throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Function() shown.Width, "the frame replaced is disposed")
    End Sub

    <Test>
    Public Sub StartingAgainInPalRestartsTheCounts()
        OpenWindow()
        Press("button_start")
        Assert.IsTrue(AllCountPast(20))
        ' Every count after the restart must be below this smallest count, and that only holds if
        ' the counts started again.
        Dim before = Counts().Min()
        Find(Of ComboBox)("comboBox_format").SelectedIndex = 1
        Press("button_start")
        Assert.IsTrue(AllShow(384, 288))
        Assert.Less(Counts().Max(), before)
    End Sub

    <Test>
    Public Sub StopHoldsTheCounts()
        OpenWindow()
        Press("button_start")
        Assert.IsTrue(AllCountPast(1))
        Press("button_stop")
        ' This first pause lets frames already under way arrive. After that, half a second more
        ' must change no count.
        WaitFor(Function() False, 0.3)
        Dim held = Counts()
        WaitFor(Function() False, 0.5)
        CollectionAssert.AreEqual(held, Counts())
    End Sub

    <Test>
    Public Sub ClosingTheWindowClosesThePorts()
        OpenWindow()
        Press("button_start")
        Assert.IsTrue(AllCountPast(1))
        form.Close()
        For port As Short = 0 To 3
            ' A nonzero answer on every port shows that closing left no port able to start a
            ' capture.
            Assert.AreNotEqual(0, AngeloRTV.AngeloRTV_Capture_Start(port, 1))
        Next
    End Sub
End Class
