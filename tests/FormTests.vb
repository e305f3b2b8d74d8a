''' <summary>
''' Drives the real Form1 against the device stand-in (stubs/TUSBSCN3.DLL), whose input counts
''' 1,000,000 pulses a second on each channel. The tests share the one device, so they run one at a time.
''' </summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh instance, so this list holds only the message box texts seen during
    ''' the current test, in the order the boxes were closed.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    Private ReadOnly Forms As New List(Of Form1)
    ''' <summary>
    ''' A Windows Forms timer ticks only while messages are pumped, which happens inside a modal
    ''' box's own loop or through Pump, so it can close boxes that would otherwise block the test.
    ''' </summary>
    Private WithEvents Watcher As New Timer With {.Interval = 300}

    Public Sub New()
        Environment.SetEnvironmentVariable("TUSBSCN3_RATE", "1000000")
        Watcher.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Forms
            ' Closing every form here lets it release the device before the next test opens it
            ' again.
            If Not f.IsDisposed Then f.Close()
        Next
        Watcher.Dispose()
    End Sub

    ' Message boxes are modal: this keeps the text of each one and closes it, a while after it shows.
    Private Sub Watcher_Tick(sender As Object, e As EventArgs) Handles Watcher.Tick
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
            ' Reads the box's private text field by reflection, because a message box exposes its
            ' text through no public member.
            Messages.Add(CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Private Function Open() As Form1
        Dim f As New Form1
        Forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Find(Of T As Control)(f As Form, name As String) As T
        ' Searches nested containers too; an unknown name makes the index 0 throw rather than
        ' return Nothing.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Click(f As Form, name As String)
        Find(Of Button)(f, name).PerformClick()
    End Sub

    ' Lets the form's timers tick until the condition holds, for at most ms milliseconds.
    Private Shared Function Pump(ms As Integer, Optional until As Func(Of Boolean) = Nothing) As Boolean
        Dim watch = Stopwatch.StartNew
        ' With no condition the loop never ends on its own, so it just waits ms milliseconds and
        ' returns False.
        Do Until until IsNot Nothing AndAlso until()
            If watch.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    Private Shared Function Enabled(f As Form, ch As Integer) As Boolean()
        ' Order is the three mode choices and then the cycle box for that channel, matching the
        ' four-element arrays the tests expect.
        Return {"Mode{0}_1", "Mode{0}_2", "Mode{0}_3", "Cycle{0}"}.Select(Function(n) Find(Of Control)(f, String.Format(n, ch)).Enabled).ToArray
    End Function

    <Fact>
    Public Sub LoadOpensDeviceAndSelectsSoftGate()
        Dim f = Open()
        Assert.True(Find(Of RadioButton)(f, "Mode1_1").Checked And Find(Of RadioButton)(f, "Mode2_1").Checked And Find(Of RadioButton)(f, "Mode3_1").Checked)
        Assert.Empty(Messages)

        Dim second = Open()
        ' The second form cannot open the device already held by the first, so it shows this
        ' message and leaves all three channels with no mode selected.
        Assert.Equal({"このデバイスはオープンされています"}, Messages)
        Assert.False({"Mode1_1", "Mode2_1", "Mode3_1"}.Any(Function(n) Find(Of RadioButton)(second, n).Checked))
    End Sub

    <Fact>
    Public Sub SoftGateCountsJoinedAndLocksControlsUntilStopped()
        Dim f = Open()
        Dim count = Find(Of Label)(f, "Count1")
        Click(f, "CmdStart1")
        Assert.Equal("CntStop", Find(Of Button)(f, "CmdStart1").Text)
        Assert.Equal({False, False, False, False}, Enabled(f, 1))
        ' A count above 65535 is beyond 16 bits, so the displayed value must combine more than one
        ' 16-bit part.
        Assert.True(Pump(3000, Function() CDec(count.Text) > 65535))

        Click(f, "CmdStart1")
        Assert.Equal("CntStart", Find(Of Button)(f, "CmdStart1").Text)
        Assert.Equal({True, True, True, True}, Enabled(f, 1))
        Dim stopped = count.Text
        ' After a 300 ms wait the label must be unchanged, which shows that polling ended with the
        ' stop.
        Pump(300)
        Assert.Equal(stopped, count.Text)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub PeriodicLoadShowsPeriodCountOnceReady()
        Dim f = Open()
        Dim count = Find(Of Label)(f, "Count2")
        Find(Of RadioButton)(f, "Mode2_2").Checked = True
        Find(Of TextBox)(f, "Cycle2").Text = "1000"
        ' A known placeholder makes it possible to see whether the form has written a value yet.
        count.Text = "-"
        Click(f, "CmdStart2")
        Pump(500)
        ' Within 500 ms of a 1000 ms period nothing is shown yet; at 1,000,000 pulses a second,
        ' one full period then reads 1000000.
        Assert.Equal("-", count.Text)
        Assert.True(Pump(3000, Function() count.Text <> "-"))
        Assert.Equal("1000000", count.Text)
    End Sub

    <Fact>
    Public Sub PeriodicLoggerClearsListAndAppendsEachFifoValue()
        Dim f = Open()
        Dim list = Find(Of ListBox)(f, "CountLst3")
        Find(Of RadioButton)(f, "Mode3_3").Checked = True
        Find(Of TextBox)(f, "Cycle3").Text = "10"
        ' A leftover entry checks that starting the logger empties the list before it appends.
        list.Items.Add("old")
        Click(f, "CmdStart3")
        Assert.True(Pump(3000, Function() list.Items.Count >= 3))
        ' A 10 ms period at 1,000,000 pulses a second gives 10 × 1000 = 10000 per entry, and each
        ' entry is prefixed with its index.
        Assert.Equal({"[0]   10000", "[1]   10000", "[2]   10000"}, list.Items.Cast(Of String).Take(3))
        Assert.True(CInt(Find(Of Label)(f, "FifoLen3").Text) > 0)
    End Sub

    <Fact>
    Public Sub PeriodicLoggerStopsAtListCap()
        Dim f = Open()
        Dim list = Find(Of ListBox)(f, "CountLst1")
        Find(Of RadioButton)(f, "Mode1_3").Checked = True
        Find(Of TextBox)(f, "Cycle1").Text = "10"
        Click(f, "CmdStart1")
        list.BeginUpdate()
        ' Starting from 32760 entries, only 7 more values are needed to reach the 32767 cap, so
        ' the test ends quickly.
        list.Items.AddRange(Enumerable.Repeat(Of Object)("filled", 32760).ToArray)
        list.EndUpdate()
        Assert.True(Pump(10000, Function() Messages.Any))
        Assert.Equal({"取り込み数が上限(32767個)になりました"}, Messages)
        Assert.Equal(32767, list.Items.Count)
        Assert.Equal("CntStart", Find(Of Button)(f, "CmdStart1").Text)
        Assert.Equal({True, True, True, True}, Enabled(f, 1))
    End Sub

    <Fact>
    Public Sub CycleOutOfRangeOrEmptyLeavesChannelIdle()
        Dim f = Open()
        ' Each pair is a channel and a cycle text: "0" is out of range and the empty text is tried
        ' on all three channels.
        For Each c In {(2, "0"), (1, ""), (2, ""), (3, "")}
            Messages.Clear()
            Find(Of RadioButton)(f, $"Mode{c.Item1}_2").Checked = True
            Find(Of TextBox)(f, $"Cycle{c.Item1}").Text = c.Item2
            Click(f, $"CmdStart{c.Item1}")
            Assert.True(Pump(1000, Function() Messages.Any))
            Assert.Equal({"パラメータエラーです"}, Messages)
            Assert.Equal("CntStart", Find(Of Button)(f, $"CmdStart{c.Item1}").Text)
            Assert.Equal({True, True, True, True}, Enabled(f, c.Item1))
        Next
    End Sub

    <Fact>
    Public Sub PollErrorShowsMessageAndStopsPolling()
        Dim f = Open()
        Dim count = Find(Of Label)(f, "Count3")
        Click(f, "CmdStart3")
        Assert.True(Pump(3000, Function() count.Text <> "0"))
        ' A second form fails to open the device, and closing it closes the device under the first.
        Open().Close()
        Assert.True(Pump(3000, Function() Messages.Count = 2))
        Assert.Equal({"このデバイスはオープンされています", "デバイスはオープンされていません"}, Messages)
        Dim last = count.Text
        Pump(500)
        ' No third message and an unchanged count show that polling stopped after the first error.
        Assert.Equal(2, Messages.Count)
        Assert.Equal(last, count.Text)
    End Sub

    <Fact>
    Public Sub ClosingStopsChannelsAndClosesDevice()
        Dim f = Open()
        Dim buttons = {Find(Of Button)(f, "CmdStart1"), Find(Of Button)(f, "CmdStart2")}
        Find(Of RadioButton)(f, "Mode2_3").Checked = True
        buttons(0).PerformClick()
        buttons(1).PerformClick()
        f.Close()
        ' Closing the form must return both running channels to the idle caption.
        Assert.Equal({"CntStart", "CntStart"}, buttons.Select(Function(b) b.Text))
        Dim reopened = Open()
        ' If the new form opens the device without an error message and selects the default mode,
        ' the previous form closed the device.
        Assert.True(Find(Of RadioButton)(reopened, "Mode1_1").Checked)
        Assert.Empty(Messages)
    End Sub
End Class
