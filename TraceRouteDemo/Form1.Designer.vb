Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose( _
    ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    Friend WithEvents HostEdit As System.Windows.Forms.TextBox
    Friend WithEvents HostLabel As System.Windows.Forms.Label
    Friend WithEvents Resolve As System.Windows.Forms.CheckBox
    Friend WithEvents ResultsLst As System.Windows.Forms.ListView
    Friend WithEvents AxSKIcmp As AxSKICMPLib.AxSKIcmp
    Friend WithEvents Column_Resolved_Replying_Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column_Data_Size As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column_RoundTrip_Time As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column_TTL As System.Windows.Forms.ColumnHeader
    Friend WithEvents DataSizeEdit As System.Windows.Forms.TextBox
    Friend WithEvents DataSizeLbl As System.Windows.Forms.Label
    Friend WithEvents Column_Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column_Status As System.Windows.Forms.ColumnHeader
    Friend WithEvents Column_Replying_Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHop As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPacket As System.Windows.Forms.ColumnHeader
    Friend WithEvents HopsEdit As System.Windows.Forms.TextBox
    Friend WithEvents HopsLabel As System.Windows.Forms.Label
    Friend WithEvents buttonStart As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Private WithEvents cbUseIpProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents buttonStop As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.AxSKIcmp = New AxSKICMPLib.AxSKIcmp
        Me.buttonStart = New System.Windows.Forms.Button
        Me.buttonStop = New System.Windows.Forms.Button
        Me.HostEdit = New System.Windows.Forms.TextBox
        Me.HostLabel = New System.Windows.Forms.Label
        Me.Resolve = New System.Windows.Forms.CheckBox
        Me.ResultsLst = New System.Windows.Forms.ListView
        Me.ColumnHop = New System.Windows.Forms.ColumnHeader
        Me.ColumnPacket = New System.Windows.Forms.ColumnHeader
        Me.Column_Address = New System.Windows.Forms.ColumnHeader
        Me.Column_Status = New System.Windows.Forms.ColumnHeader
        Me.Column_Replying_Address = New System.Windows.Forms.ColumnHeader
        Me.Column_Resolved_Replying_Address = New System.Windows.Forms.ColumnHeader
        Me.Column_Data_Size = New System.Windows.Forms.ColumnHeader
        Me.Column_RoundTrip_Time = New System.Windows.Forms.ColumnHeader
        Me.Column_TTL = New System.Windows.Forms.ColumnHeader
        Me.DataSizeEdit = New System.Windows.Forms.TextBox
        Me.DataSizeLbl = New System.Windows.Forms.Label
        Me.HopsEdit = New System.Windows.Forms.TextBox
        Me.HopsLabel = New System.Windows.Forms.Label
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.cbUseIpProtocol = New System.Windows.Forms.ComboBox
        CType(Me.AxSKIcmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxSKIcmp
        '
        Me.AxSKIcmp.Enabled = True
        Me.AxSKIcmp.Location = New System.Drawing.Point(384, 16)
        Me.AxSKIcmp.Name = "AxSKIcmp"
        Me.AxSKIcmp.OcxState = CType(resources.GetObject("AxSKIcmp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSKIcmp.Size = New System.Drawing.Size(32, 32)
        Me.AxSKIcmp.TabIndex = 0
        '
        'buttonStart
        '
        Me.buttonStart.Location = New System.Drawing.Point(608, 24)
        Me.buttonStart.Name = "buttonStart"
        Me.buttonStart.Size = New System.Drawing.Size(75, 23)
        Me.buttonStart.TabIndex = 1
        Me.buttonStart.Text = "Start"
        '
        'buttonStop
        '
        Me.buttonStop.Location = New System.Drawing.Point(704, 24)
        Me.buttonStop.Name = "buttonStop"
        Me.buttonStop.Size = New System.Drawing.Size(75, 23)
        Me.buttonStop.TabIndex = 2
        Me.buttonStop.Text = "Stop"
        '
        'HostEdit
        '
        Me.HostEdit.Location = New System.Drawing.Point(16, 25)
        Me.HostEdit.Name = "HostEdit"
        Me.HostEdit.Size = New System.Drawing.Size(100, 20)
        Me.HostEdit.TabIndex = 3
        Me.HostEdit.Text = "www.google.com"
        '
        'HostLabel
        '
        Me.HostLabel.Location = New System.Drawing.Point(16, 8)
        Me.HostLabel.Name = "HostLabel"
        Me.HostLabel.Size = New System.Drawing.Size(100, 16)
        Me.HostLabel.TabIndex = 4
        Me.HostLabel.Text = "Host:"
        '
        'Resolve
        '
        Me.Resolve.Location = New System.Drawing.Point(128, 24)
        Me.Resolve.Name = "Resolve"
        Me.Resolve.Size = New System.Drawing.Size(104, 24)
        Me.Resolve.TabIndex = 5
        Me.Resolve.Text = "Resolve Names"
        '
        'ResultsLst
        '
        Me.ResultsLst.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHop, Me.ColumnPacket, Me.Column_Address, Me.Column_Status, Me.Column_Replying_Address, Me.Column_Resolved_Replying_Address, Me.Column_Data_Size, Me.Column_RoundTrip_Time, Me.Column_TTL})
        Me.ResultsLst.Location = New System.Drawing.Point(16, 84)
        Me.ResultsLst.Name = "ResultsLst"
        Me.ResultsLst.Size = New System.Drawing.Size(760, 180)
        Me.ResultsLst.TabIndex = 7
        Me.ResultsLst.UseCompatibleStateImageBehavior = False
        Me.ResultsLst.View = System.Windows.Forms.View.Details
        '
        'ColumnHop
        '
        Me.ColumnHop.Text = "Hop"
        Me.ColumnHop.Width = 50
        '
        'ColumnPacket
        '
        Me.ColumnPacket.Text = "Packet"
        Me.ColumnPacket.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnPacket.Width = 50
        '
        'Column_Address
        '
        Me.Column_Address.Text = "Address"
        Me.Column_Address.Width = 100
        '
        'Column_Status
        '
        Me.Column_Status.Text = "Status"
        Me.Column_Status.Width = 100
        '
        'Column_Replying_Address
        '
        Me.Column_Replying_Address.Text = "Replying Address"
        Me.Column_Replying_Address.Width = 100
        '
        'Column_Resolved_Replying_Address
        '
        Me.Column_Resolved_Replying_Address.Text = "Resolved Replying Address"
        Me.Column_Resolved_Replying_Address.Width = 150
        '
        'Column_Data_Size
        '
        Me.Column_Data_Size.Text = "Data Size"
        Me.Column_Data_Size.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Column_RoundTrip_Time
        '
        Me.Column_RoundTrip_Time.Text = "RoundTrip Time"
        Me.Column_RoundTrip_Time.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Column_RoundTrip_Time.Width = 90
        '
        'Column_TTL
        '
        Me.Column_TTL.Text = "TTL"
        Me.Column_TTL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Column_TTL.Width = 55
        '
        'DataSizeEdit
        '
        Me.DataSizeEdit.Location = New System.Drawing.Point(480, 24)
        Me.DataSizeEdit.Name = "DataSizeEdit"
        Me.DataSizeEdit.Size = New System.Drawing.Size(40, 20)
        Me.DataSizeEdit.TabIndex = 8
        Me.DataSizeEdit.Text = "64"
        '
        'DataSizeLbl
        '
        Me.DataSizeLbl.Location = New System.Drawing.Point(480, 8)
        Me.DataSizeLbl.Name = "DataSizeLbl"
        Me.DataSizeLbl.Size = New System.Drawing.Size(80, 16)
        Me.DataSizeLbl.TabIndex = 9
        Me.DataSizeLbl.Text = "Data Size:"
        '
        'HopsEdit
        '
        Me.HopsEdit.Location = New System.Drawing.Point(280, 24)
        Me.HopsEdit.Name = "HopsEdit"
        Me.HopsEdit.Size = New System.Drawing.Size(32, 20)
        Me.HopsEdit.TabIndex = 0
        Me.HopsEdit.Text = "30"
        '
        'HopsLabel
        '
        Me.HopsLabel.Location = New System.Drawing.Point(280, 8)
        Me.HopsLabel.Name = "HopsLabel"
        Me.HopsLabel.Size = New System.Drawing.Size(64, 16)
        Me.HopsLabel.TabIndex = 10
        Me.HopsLabel.Text = "Max Hops:"
        '
        'Timer
        '
        '
        'cbUseIpProtocol
        '
        Me.cbUseIpProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUseIpProtocol.FormattingEnabled = True
        Me.cbUseIpProtocol.Items.AddRange(New Object() {"Prefer IPv6", "Prefer IPv4", "Force using IPv6", "Force using IPv4"})
        Me.cbUseIpProtocol.Location = New System.Drawing.Point(19, 54)
        Me.cbUseIpProtocol.Name = "cbUseIpProtocol"
        Me.cbUseIpProtocol.Size = New System.Drawing.Size(121, 21)
        Me.cbUseIpProtocol.TabIndex = 23
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 278)
        Me.Controls.Add(Me.cbUseIpProtocol)
        Me.Controls.Add(Me.HopsLabel)
        Me.Controls.Add(Me.DataSizeLbl)
        Me.Controls.Add(Me.DataSizeEdit)
        Me.Controls.Add(Me.ResultsLst)
        Me.Controls.Add(Me.Resolve)
        Me.Controls.Add(Me.HostLabel)
        Me.Controls.Add(Me.HostEdit)
        Me.Controls.Add(Me.buttonStop)
        Me.Controls.Add(Me.buttonStart)
        Me.Controls.Add(Me.AxSKIcmp)
        Me.Controls.Add(Me.HopsEdit)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "TraceRoute Demo"
        CType(Me.AxSKIcmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
