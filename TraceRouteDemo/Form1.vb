' A Windows Forms window runs a traceroute through the AxSKIcmp control and lists each hop's reply
' in a list view. The Start click clamps the user's options, copies them onto the control, sends
' the request and starts a timer. Reply events copy each reply into a shared buffer under a lock.
' Each timer tick moves the buffer into the list under the same lock. A completion event only
' raises a flag, which the next tick uses to restore the buttons and stop the timer.
Option Strict On
Imports System.Threading
Imports System.Collections

Public Class Form1
    ''' <summary>
    ''' Set by the completion event, then read and reset by Timer_Tick, which is the only place the
    ''' run is finished in the UI.
    ''' </summary>
    Dim m_bCompleted As Boolean = False
    ''' <summary>
    ''' Buffer between the reply events and the timer; the instance itself is also the lock object
    ''' for both sides.
    ''' </summary>
    Dim m_ResponseArray As New ResponseArray


    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(Form1)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub buttonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStart.Click
        ResultsLst.Items.Clear()
        Dim nHops As Decimal
        Dim nDataSize As Decimal
        ' Hops are clamped to 1..30. For example, 45 becomes 30, and 0 or text that is no number becomes 1.
        Decimal.TryParse(HopsEdit.Text, nHops)
        If nHops < 1 Then
            nHops = 1
        Else
            If nHops > 30 Then
                nHops = 30
            End If
        End If
        ' Data size is clamped to 64..1400, so 2000 becomes 1400 and empty text parses to 0 and
        ' becomes 64.
        Decimal.TryParse(DataSizeEdit.Text, nDataSize)
        If nDataSize < 64 Then
            nDataSize = 64
        Else
            If nDataSize > 1400 Then
                nDataSize = 1400
            End If
        End If

        ' Both values are already clamped to ranges that fit in Short, so these CShort conversions
        ' cannot overflow.
        AxSKIcmp.optTraceRouteMaxHopsNumber = CShort(nHops)
        AxSKIcmp.optSize = CShort(nDataSize)
        ' CheckState is passed as its number: Unchecked is 0, Checked is 1 and Indeterminate is 2.
        AxSKIcmp.optResolve = CShort(Resolve.CheckState)
        ' The combo index is shifted down by one, so index 0 sends -1; Form1_Load applies the
        ' inverse shift.
        AxSKIcmp.optUseIpProtocolVersion = CShort(cbUseIpProtocol.SelectedIndex - 1)
        AxSKIcmp.ICMPSendEchoRequest(HostEdit.Text)

        buttonStart.Enabled = False
        buttonStop.Enabled = True

        ' The timer keeps ticking after Stop is clicked; only Timer_Tick stops it, once
        ' m_bCompleted is set.
        Timer.Start()
    End Sub

    Private Sub StopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStop.Click
        AxSKIcmp.TraceRouteReset()

        buttonStart.Enabled = True
        buttonStop.Enabled = False
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set once at load, before any request is sent.
        AxSKIcmp.optTraceRoute = 1
        Resolve.Checked = Not (AxSKIcmp.optResolve = 0)

        buttonStart.Enabled = True
        buttonStop.Enabled = False

        ' Shifts the control's value up by one to pick the combo entry, the inverse of the Start
        ' handler.
        cbUseIpProtocol.SelectedIndex = AxSKIcmp.optUseIpProtocolVersion + 1
    End Sub

    Private Sub AxSKIcmp_TraceRouteReplyReceived(ByVal sender As Object, ByVal e As AxSKICMPLib._DSKIcmpEvents_TracerouteReplyReceivedEvent) Handles AxSKIcmp.TracerouteReplyReceived
        ' Event data is copied into a plain object, so the lock is held only for the Add.
        Dim response As New Response


        response.lRoundTripTime = e.lRoundTripTime
        response.lStatus = e.lStatus
        response.nDataSize = e.nDataSize
        response.nHop = e.nHop
        response.nPacket = e.nPacket
        response.nTTL = e.nTTL
        response.strRemoteAddress = e.strRemoteAddress
        response.strReplyingAddress = e.strReplyingAddress
        response.strResolvedReplyingAddress = e.strResolvedReplyingAddress

        SyncLock m_ResponseArray
            m_ResponseArray.m_responseArray.Add(response)
        End SyncLock
    End Sub

    Private Sub AxSKIcmp_TracerouteCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxSKIcmp.TracerouteCompleted
        m_bCompleted = True
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        SyncLock m_ResponseArray
            ' The loop runs from 0 to count - 1, so 3 buffered replies give indices 0, 1 and 2.
            Dim count As Integer = m_ResponseArray.m_responseArray.Count()
            If (count <> 0) Then
                count = count - 1
                For i As Integer = 0 To count
                    Dim response As Response = CType(m_ResponseArray.m_responseArray.Item(i), Response)
                    Dim item As ListViewItem
                    Dim strStatus As String = ""

                    Check_status(response.lStatus, strStatus)
                    item = ResultsLst.Items.Add(CStr(response.nHop))
                    item.SubItems.Add(CStr(response.nPacket))
                    item.SubItems.Add(response.strRemoteAddress)
                    item.SubItems.Add(response.lStatus & " (" & strStatus & ")")
                    item.SubItems.Add(response.strReplyingAddress)
                    item.SubItems.Add(response.strResolvedReplyingAddress)
                    item.SubItems.Add(CStr(response.nDataSize))
                    item.SubItems.Add(CStr(response.lRoundTripTime))
                    item.SubItems.Add(CStr(response.nTTL))
                Next
            End If
            ' Cleared while still locked, so no reply can be added between the copy and the clear
            ' and then be lost.
            m_ResponseArray.m_responseArray.Clear()
        End SyncLock

        ' The flag is checked only after the buffer is drained. It is reset so the next Start
        ' begins clear.
        If (m_bCompleted) Then
            buttonStart.Enabled = True
            buttonStop.Enabled = False
            m_bCompleted = False
            Timer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Maps a status code to display text through strStatus. For example, 11010 gives "Request
    ''' Timed Out", and any unlisted code gives "Unknown Error".
    ''' </summary>
    Private Sub Check_status(ByRef lStatus As Integer, ByRef strStatus As String)
        Select Case (lStatus)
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
End Class

''' <summary>
''' Holds one reply's fields copied from a reply event, which Timer_Tick turns into one list row.
''' </summary>
Friend Class Response
    Public strRemoteAddress As String
    Public lStatus As Integer
    Public strReplyingAddress As String
    Public strResolvedReplyingAddress As String
    Public nDataSize As Short
    Public lRoundTripTime As Integer
    Public nTTL As Short
    Public nHop As Short
    Public nPacket As Short
End Class

''' <summary>
''' Wraps the ArrayList so Form1 has a single object that it both fills and locks.
''' </summary>
Friend Class ResponseArray
    Public m_responseArray As ArrayList

    Public Sub New()
        m_responseArray = New ArrayList
    End Sub
End Class
