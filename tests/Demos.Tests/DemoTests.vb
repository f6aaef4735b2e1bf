Imports System.Threading

''' <summary>
''' Drives each demo's Form1 as a person would: fills its fields, clicks its buttons, and reads
''' the rows of ResultsLst. Needs root (raw ICMP sockets) and an X display.
''' </summary>
Public Class DemoTests

    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function PumpUntil(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        While Not condition() AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Private Shared Function Rows(form As Form) As String()()
        Return Find(Of ListView)(form, "ResultsLst").Items.Cast(Of ListViewItem)().Select(Function(item) item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(cell) cell.Text).ToArray()).ToArray()
    End Function

    ''' <summary>
    ''' Clicks Start and pumps messages until the demo gives Start back.
    ''' </summary>
    Private Shared Function Start(form As Form) As String()()
        Dim startButton As Button = Find(Of Button)(form, "buttonStart")
        startButton.PerformClick()
        Assert.True(PumpUntil(Function() startButton.Enabled, 20))
        Return Rows(form)
    End Function

    ''' <summary>
    ''' Clicks Start, then Stop once the rows come, and checks that no row comes after the run
    ''' has ended. Returns how many rows there are.
    ''' </summary>
    Private Shared Function StartThenStop(form As Form, rowsBeforeStop As Integer, quietSeconds As Double) As Integer
        Find(Of Button)(form, "buttonStart").PerformClick()
        Assert.True(PumpUntil(Function() Rows(form).Length >= rowsBeforeStop, 10))
        Find(Of Button)(form, "buttonStop").PerformClick()
        PumpUntil(Function() False, 0.5)
        Dim stopped As Integer = Rows(form).Length
        PumpUntil(Function() False, quietSeconds)
        Assert.Equal(stopped, Rows(form).Length)
        Return stopped
    End Function

    <Fact>
    Public Sub TraceTo127001ListsHop1SuccessWithHopsAndDataSizeClamped()
        Using form As New TraceRouteDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "127.0.0.1"
            Find(Of TextBox)(form, "HopsEdit").Text = "99999999999"
            Find(Of TextBox)(form, "DataSizeEdit").Text = "2000"
            Dim result As String()() = Start(form)
            Assert.NotEmpty(result)
            For Each row As String() In result
                ' Hop, packet, address, status, replying address, resolved name, data size, time, TTL
                Assert.Equal("1", row(0))
                Assert.Equal("0 (Success)", row(3))
                Assert.Equal("127.0.0.1", row(4))
                Assert.Equal("1400", row(6))
            Next
            Assert.Equal(30S, Find(Of AxSKICMPLib.AxSKIcmp)(form, "AxSKIcmp").optTraceRouteMaxHopsNumber)
            Find(Of TextBox)(form, "DataSizeEdit").Text = ""
            Assert.Equal("64", Start(form).First()(6))
        End Using
    End Sub

    <Fact>
    Public Sub StopEndsATrace()
        Using form As New TraceRouteDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "127.0.0.1"
            ' So many packets at hop 1 that the trace runs until it is stopped.
            Find(Of AxSKICMPLib.AxSKIcmp)(form, "AxSKIcmp").optTraceroutePacketCount = 30000
            Assert.True(StartThenStop(form, 1, 1) < 30000)
        End Using
    End Sub

    <Fact>
    Public Sub PingLocalhostTwiceListsTwoSuccessRows()
        Using form As New PingDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "localhost"
            Find(Of TextBox)(form, "CountPacketsEdit").Text = "2"
            Find(Of TextBox)(form, "DataSizeEdit").Text = "abc"
            Dim result As String()() = Start(form)
            ' Address, status, replying address, resolved name, data size, time, TTL, count/hops
            Assert.Equal(2, result.Length)
            Assert.All(result, Sub(row) Assert.Equal({"localhost", "0 (Success)", "127.0.0.1"}, row.Take(3)))
            Assert.All(result, Sub(row) Assert.Equal("64", row(4)))
            Assert.Equal({"1/", "2/"}, result.Select(Function(row) row(7).Substring(0, 2)))
            Find(Of TextBox)(form, "CountPacketsEdit").Text = ""
            Assert.Single(Start(form))
        End Using
    End Sub

    <Fact>
    Public Sub PingUntilStoppedGoesOnUntilStop()
        Using form As New PingDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "localhost"
            Find(Of CheckBox)(form, "CheckPingUntilStopped").Checked = True
            ' One more request would come a second after the last.
            StartThenStop(form, 2, 1.5)
        End Using
    End Sub

    <Fact>
    Public Sub UnknownHostGivesOneBadDestinationRow()
        Using form As New PingDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "no-such-host.invalid"
            Dim result As String()() = Start(form)
            Assert.Equal(1, result.Length)
            Assert.Equal("11018 (IP Bad Destination)", result(0)(1))
        End Using
    End Sub

    <Fact>
    Public Sub IpVersionChoiceDecidesWhetherLoopbackV6Answers()
        Using form As New PingDemo.Form1()
            form.Show()
            Find(Of TextBox)(form, "HostEdit").Text = "::1"
            Find(Of TextBox)(form, "CountPacketsEdit").Text = "1"
            Dim version As ComboBox = Find(Of ComboBox)(form, "cbUseIpProtocol")
            version.SelectedItem = "Force using IPv6"
            Dim result As String()() = Start(form)
            Assert.Equal({"::1", "0 (Success)", "::1"}, result.Single().Take(3))
            version.SelectedItem = "Force using IPv4"
            Assert.Equal("11018 (IP Bad Destination)", Start(form).Single()(1))
        End Using
    End Sub
End Class
