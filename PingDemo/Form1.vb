''' <summary>
''' Pings a host through the AxSKIcmp control and lists each reply in ResultsLst. Start clamps the
''' entered options, configures the control, sends the request and starts a timer. Each reply event
''' is copied into a Response and queued in a shared ResponseArray under a lock. Every timer tick
''' drains that queue into the list view. Once the PingCompleted handler has set m_bCompleted, the
''' tick restores the buttons and stops the timer.
''' </summary>
Public Class Form1

    Private Sub buttonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStart.Click

        ResultsLst.Items.Clear()


        Dim nPackets As Decimal
        If CheckPingUntilStopped.CheckState Then
            ' When pinging until stopped, the clamp below is skipped, so a count of 0 is passed to
            ' the control.
            nPackets = 0
        Else
            ' Clamped to 1..100; for example 250 becomes 100, and text that is no number becomes 1.
            Decimal.TryParse(CountPacketsEdit.Text, nPackets)
            If nPackets < 1 Then
                nPackets = 1
            ElseIf nPackets > 100 Then
                nPackets = 100
            End If
        End If

        Dim nDataSize As Decimal
        Decimal.TryParse(DataSizeEdit.Text, nDataSize)
        ' Clamped to 64..1400; for example 20 or text that is no number becomes 64.
        If nDataSize < 64 Then
            nDataSize = 64
        ElseIf nDataSize > 1400 Then
            nDataSize = 1400
        End If

        AxSKIcmp.optCount = nPackets
        AxSKIcmp.optSize = nDataSize
        AxSKIcmp.optResolve = Resolve.CheckState
        ' The combo index is one above the option value, so index 0 sends -1 and index 2 sends 1;
        ' Form1_Load applies the inverse +1, and the two must stay matched.
        AxSKIcmp.optUseIpProtocolVersion = cbUseIpProtocol.SelectedIndex - 1
        AxSKIcmp.ICMPSendEchoRequest(HostEdit.Text)

        buttonStart.Enabled = False
        buttonStop.Enabled = True
        ' Replies are shown only when Timer_Tick drains the queue, so the timer must run for the
        ' whole ping.
        Timer.Start()
    End Sub

    Private Sub buttonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStop.Click
        AxSKIcmp.ICMPReset()
        buttonStart.Enabled = True
        buttonStop.Enabled = False
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AxSKIcmp.optTraceRoute = 0
        ' The checkbox starts from the control's current optResolve value rather than a fixed
        ' default.
        Resolve.Checked = (AxSKIcmp.optResolve)
        buttonStart.Enabled = True
        buttonStop.Enabled = False
        cbUseIpProtocol.SelectedIndex = AxSKIcmp.optUseIpProtocolVersion + 1
    End Sub

    ''' <summary>
    ''' Copies the event fields into a Response so they can be read later. The lock guards the list
    ''' that Timer_Tick drains and clears.
    ''' </summary>
    Private Sub AxSKIcmp_PingReplyReceived(ByVal sender As System.Object, ByVal e As AxSKICMPLib._DSKIcmpEvents_PingReplyReceivedEvent) Handles AxSKIcmp.PingReplyReceived


        Dim oResponse As New Response
        oResponse.lRoundTripTime = e.lRoundTripTime
        oResponse.lStatus = e.lStatus
        oResponse.nDataSize = e.nDataSize
        oResponse.nTTL = e.nTTL
        oResponse.strCountHopsInfo = e.strCountHopsInfo
        oResponse.strRemoteAddress = e.strRemoteAddress
        oResponse.strReplyingAddress = e.strReplyingAddress
        oResponse.strResolvedReplyingAddress = e.strResolvedReplyingAddress

        SyncLock m_ResponseArray
            m_ResponseArray.m_responseArray.Add(oResponse)
        End SyncLock


    End Sub

    ''' <summary>
    ''' Moves all queued replies into the list view, then empties the queue. Both steps happen
    ''' inside one lock, so no reply can be added between reading and clearing and then be lost.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' 100 ms timer tick event
        Dim o_responseArrayCnt As Integer
        SyncLock m_ResponseArray
            o_responseArrayCnt = m_ResponseArray.m_responseArray.Count
            If o_responseArrayCnt <> 0 Then
                ' For is inclusive, so the bound is Count - 1; with 3 queued replies, i runs 0, 1,
                ' 2.
                o_responseArrayCnt = o_responseArrayCnt - 1
                Dim i As Integer
                For i = 0 To o_responseArrayCnt
                    Dim oResponse As Response = m_ResponseArray.m_responseArray(i)
                    Dim oListViewItem As ListViewItem

                    Dim strStatus As String
                    strStatus = ""
                    ' Check_status writes the text into strStatus through its ByRef parameter.
                    Check_status(oResponse.lStatus, strStatus)
                    oListViewItem = ResultsLst.Items.Add(oResponse.strRemoteAddress)
                    oListViewItem.SubItems.Add(oResponse.lStatus & " (" & strStatus & ")")

                    oListViewItem.SubItems.Add(oResponse.strReplyingAddress)
                    oListViewItem.SubItems.Add(oResponse.strResolvedReplyingAddress)
                    oListViewItem.SubItems.Add(oResponse.nDataSize)
                    oListViewItem.SubItems.Add(oResponse.lRoundTripTime)
                    oListViewItem.SubItems.Add(oResponse.nTTL)
                    oListViewItem.SubItems.Add(oResponse.strCountHopsInfo)

                Next i
            End If
            m_ResponseArray.m_responseArray.Clear()
        End SyncLock


        ' The flag is checked after draining, so replies queued before completion are listed
        ' before the buttons are restored. It is reset so the next run starts cleared.
        If m_bCompleted Then
            buttonStart.Enabled = True
            buttonStop.Enabled = False
            m_bCompleted = False
            Timer.Stop()
        End If

    End Sub

    Private Sub AxSKIcmp_PingCompleted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxSKIcmp.PingCompleted
        m_bCompleted = True
    End Sub


    ''' <summary>
    ''' Maps a reply status code to text: 0 is success, 11001 to 11018 each have a name, and any
    ''' other code gives "Unknown Error". For example, 11010 yields "Request Timed Out".
    ''' </summary>
    Private Sub Check_status(ByRef lStatus As Integer, ByRef strStatus As String)

        Select Case lStatus
            Case 0
                strStatus = "Success"
            Case 11001
                strStatus = "Buffer Too Sall"
            Case 11002
                strStatus = "Destination Network UnreachAble"
            Case 11003
                strStatus = "Destination Host Unreachable"
            Case 11004
                strStatus = "Destination Protocol Unreachable"
            Case 11005
                strStatus = "Destination Port Unreachable"
            Case 11006
                strStatus = "No Resources"
            Case 11007
                strStatus = "Bad Option"
            Case 11008
                strStatus = "Hardware Error"
            Case 11009
                strStatus = "Packet Too Big"
            Case 11010
                strStatus = "Request Timed Out"
            Case 11011
                strStatus = "Bad Request"
            Case 11012
                strStatus = "Bad Route"
            Case 11013
                strStatus = "TimeToLive Expired Transit"
            Case 11014
                strStatus = "TimeToLive Expired Reassembly"
            Case 11015
                strStatus = "Parameter Problem"
            Case 11016
                strStatus = "IP Source Quench"
            Case 11017
                strStatus = "Option Too Big"
            Case 11018
                strStatus = "IP Bad Destination"
            Case Else
                strStatus = "Unknown Error"
        End Select

    End Sub
    ''' <summary>
    ''' Set by AxSKIcmp_PingCompleted; read and cleared by Timer_Tick.
    ''' </summary>
    Dim m_bCompleted As Boolean = False
    ''' <summary>
    ''' This wrapper instance is both the lock object and the holder of the reply queue.
    ''' </summary>
    Dim m_ResponseArray As New ResponseArray


End Class

''' <summary>
''' Holds one reply's fields, copied from a PingReplyReceived event.
''' </summary>
Class Response
    Public strRemoteAddress As String
    Public lStatus As Integer

    Public strReplyingAddress As String
    Public strResolvedReplyingAddress As String
    Public nDataSize As Short
    Public lRoundTripTime As Integer
    Public nTTL As Short
    Public strCountHopsInfo As String
End Class

''' <summary>
''' Wraps the ArrayList so Form1 can lock on the wrapper while reading or changing the list.
''' </summary>
Class ResponseArray
    Public m_responseArray As New ArrayList
End Class
