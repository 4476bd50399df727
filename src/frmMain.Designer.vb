<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lstStatus = New System.Windows.Forms.ListBox
        Me.lblStatus = New dragonGL.dragonGL
        Me.btnDeviceConnection = New dragonGB.dragonGB
        Me.btnResetDevice = New dragonGB.dragonGB
        Me.btnClearStatus = New dragonGB.dragonGB
        Me.hsbPA0Offset = New dragonHSB.dragonHSB
        Me.lblPA0Offset = New dragonGL.dragonGL
        Me.lblPA0Gain = New dragonGL.dragonGL
        Me.txtPA0Gain = New System.Windows.Forms.TextBox
        Me.txtPA0Offset = New System.Windows.Forms.TextBox
        Me.btnPA0ResetOffset = New dragonGB.dragonGB
        Me.btnPA0ResetGain = New dragonGB.dragonGB
        Me.hsbPA0Gain = New dragonHSB.dragonHSB
        Me.btnInitialize = New dragonGB.dragonGB
        Me.grpPA0 = New System.Windows.Forms.GroupBox
        Me.grpPA2 = New System.Windows.Forms.GroupBox
        Me.hsbPA2Offset = New dragonHSB.dragonHSB
        Me.lblPA2Offset = New dragonGL.dragonGL
        Me.lblPA2Gain = New dragonGL.dragonGL
        Me.txtPA2Gain = New System.Windows.Forms.TextBox
        Me.txtPA2Offset = New System.Windows.Forms.TextBox
        Me.btnPA2ResetOffset = New dragonGB.dragonGB
        Me.btnPA2ResetGain = New dragonGB.dragonGB
        Me.hsbPA2Gain = New dragonHSB.dragonHSB
        Me.grpPA3 = New System.Windows.Forms.GroupBox
        Me.hsbPA3Offset = New dragonHSB.dragonHSB
        Me.lblPA3Offset = New dragonGL.dragonGL
        Me.lblPA3Gain = New dragonGL.dragonGL
        Me.txtPA3Gain = New System.Windows.Forms.TextBox
        Me.txtPA3Offset = New System.Windows.Forms.TextBox
        Me.btnPA3ResetOffset = New dragonGB.dragonGB
        Me.btnPA3ResetGain = New dragonGB.dragonGB
        Me.hsbPA3Gain = New dragonHSB.dragonHSB
        Me.grpPA1 = New System.Windows.Forms.GroupBox
        Me.hsbPA1Offset = New dragonHSB.dragonHSB
        Me.lblPA1Offset = New dragonGL.dragonGL
        Me.lblPA1Gain = New dragonGL.dragonGL
        Me.txtPA1Gain = New System.Windows.Forms.TextBox
        Me.txtPA1Offset = New System.Windows.Forms.TextBox
        Me.btnPA1ResetOffset = New dragonGB.dragonGB
        Me.btnPA1ResetGain = New dragonGB.dragonGB
        Me.hsbPA1Gain = New dragonHSB.dragonHSB
        Me.lblFilterBankSelect = New dragonGL.dragonGL
        Me.cboFilterBankSelect = New System.Windows.Forms.ComboBox
        Me.lblModeSelect = New dragonGL.dragonGL
        Me.cboModeSelect = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.grpPA0.SuspendLayout()
        Me.grpPA2.SuspendLayout()
        Me.grpPA3.SuspendLayout()
        Me.grpPA1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstStatus
        '
        Me.lstStatus.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStatus.ItemHeight = 14
        Me.lstStatus.Location = New System.Drawing.Point(0, 24)
        Me.lstStatus.Name = "lstStatus"
        Me.lstStatus.Size = New System.Drawing.Size(336, 326)
        Me.lstStatus.TabIndex = 15
        '
        'lblStatus
        '
        Me.lblStatus.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblStatus.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblStatus.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblStatus.LabelText = "Status"
        Me.lblStatus.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(336, 24)
        Me.lblStatus.TabIndex = 17
        '
        'btnDeviceConnection
        '
        Me.btnDeviceConnection.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnDeviceConnection.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnDeviceConnection.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnDeviceConnection.ButtonImage = Nothing
        Me.btnDeviceConnection.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDeviceConnection.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnDeviceConnection.ButtonStateLock = False
        Me.btnDeviceConnection.ButtonText = "Connect"
        Me.btnDeviceConnection.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDeviceConnection.Location = New System.Drawing.Point(2, 383)
        Me.btnDeviceConnection.Name = "btnDeviceConnection"
        Me.btnDeviceConnection.Size = New System.Drawing.Size(137, 24)
        Me.btnDeviceConnection.TabIndex = 19
        '
        'btnResetDevice
        '
        Me.btnResetDevice.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnResetDevice.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnResetDevice.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnResetDevice.ButtonImage = Nothing
        Me.btnResetDevice.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnResetDevice.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnResetDevice.ButtonStateLock = False
        Me.btnResetDevice.ButtonText = "Reset Device"
        Me.btnResetDevice.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnResetDevice.Location = New System.Drawing.Point(2, 411)
        Me.btnResetDevice.Name = "btnResetDevice"
        Me.btnResetDevice.Size = New System.Drawing.Size(73, 24)
        Me.btnResetDevice.TabIndex = 20
        '
        'btnClearStatus
        '
        Me.btnClearStatus.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnClearStatus.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnClearStatus.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnClearStatus.ButtonImage = Nothing
        Me.btnClearStatus.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClearStatus.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnClearStatus.ButtonStateLock = False
        Me.btnClearStatus.ButtonText = "Clear Status"
        Me.btnClearStatus.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClearStatus.Location = New System.Drawing.Point(292, 356)
        Me.btnClearStatus.Name = "btnClearStatus"
        Me.btnClearStatus.Size = New System.Drawing.Size(43, 39)
        Me.btnClearStatus.TabIndex = 162
        '
        'hsbPA0Offset
        '
        Me.hsbPA0Offset.CursorPosition = 34
        Me.hsbPA0Offset.CursorValue = 0.43478260869565216R
        Me.hsbPA0Offset.LargeChange = 10.0R
        Me.hsbPA0Offset.Location = New System.Drawing.Point(8, 76)
        Me.hsbPA0Offset.Maximum = 1.0R
        Me.hsbPA0Offset.Minimum = 0.0R
        Me.hsbPA0Offset.Name = "hsbPA0Offset"
        Me.hsbPA0Offset.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA0Offset.SmallChange = 1.0R
        Me.hsbPA0Offset.TabIndex = 212
        Me.hsbPA0Offset.Value = 0.0R
        '
        'lblPA0Offset
        '
        Me.lblPA0Offset.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA0Offset.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA0Offset.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA0Offset.LabelText = "Offset [V]"
        Me.lblPA0Offset.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA0Offset.Location = New System.Drawing.Point(8, 59)
        Me.lblPA0Offset.Name = "lblPA0Offset"
        Me.lblPA0Offset.Size = New System.Drawing.Size(200, 16)
        Me.lblPA0Offset.TabIndex = 213
        '
        'lblPA0Gain
        '
        Me.lblPA0Gain.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA0Gain.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA0Gain.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA0Gain.LabelText = "VGA Gain [V/V]"
        Me.lblPA0Gain.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA0Gain.Location = New System.Drawing.Point(8, 16)
        Me.lblPA0Gain.Name = "lblPA0Gain"
        Me.lblPA0Gain.Size = New System.Drawing.Size(200, 16)
        Me.lblPA0Gain.TabIndex = 214
        '
        'txtPA0Gain
        '
        Me.txtPA0Gain.Location = New System.Drawing.Point(120, 33)
        Me.txtPA0Gain.Name = "txtPA0Gain"
        Me.txtPA0Gain.ReadOnly = True
        Me.txtPA0Gain.Size = New System.Drawing.Size(48, 20)
        Me.txtPA0Gain.TabIndex = 215
        Me.txtPA0Gain.Text = "0.000"
        '
        'txtPA0Offset
        '
        Me.txtPA0Offset.Location = New System.Drawing.Point(120, 76)
        Me.txtPA0Offset.Name = "txtPA0Offset"
        Me.txtPA0Offset.ReadOnly = True
        Me.txtPA0Offset.Size = New System.Drawing.Size(48, 20)
        Me.txtPA0Offset.TabIndex = 216
        Me.txtPA0Offset.Text = "0.000"
        '
        'btnPA0ResetOffset
        '
        Me.btnPA0ResetOffset.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA0ResetOffset.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA0ResetOffset.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA0ResetOffset.ButtonImage = Nothing
        Me.btnPA0ResetOffset.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA0ResetOffset.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA0ResetOffset.ButtonStateLock = False
        Me.btnPA0ResetOffset.ButtonText = "Reset"
        Me.btnPA0ResetOffset.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA0ResetOffset.Location = New System.Drawing.Point(169, 76)
        Me.btnPA0ResetOffset.Name = "btnPA0ResetOffset"
        Me.btnPA0ResetOffset.Size = New System.Drawing.Size(40, 20)
        Me.btnPA0ResetOffset.TabIndex = 269
        '
        'btnPA0ResetGain
        '
        Me.btnPA0ResetGain.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA0ResetGain.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA0ResetGain.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA0ResetGain.ButtonImage = Nothing
        Me.btnPA0ResetGain.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA0ResetGain.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA0ResetGain.ButtonStateLock = False
        Me.btnPA0ResetGain.ButtonText = "Reset"
        Me.btnPA0ResetGain.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA0ResetGain.Location = New System.Drawing.Point(169, 33)
        Me.btnPA0ResetGain.Name = "btnPA0ResetGain"
        Me.btnPA0ResetGain.Size = New System.Drawing.Size(40, 20)
        Me.btnPA0ResetGain.TabIndex = 268
        '
        'hsbPA0Gain
        '
        Me.hsbPA0Gain.CursorPosition = 25
        Me.hsbPA0Gain.CursorValue = 0.30434782608695654R
        Me.hsbPA0Gain.LargeChange = 10.0R
        Me.hsbPA0Gain.Location = New System.Drawing.Point(8, 33)
        Me.hsbPA0Gain.Maximum = 1.0R
        Me.hsbPA0Gain.Minimum = 0.0R
        Me.hsbPA0Gain.Name = "hsbPA0Gain"
        Me.hsbPA0Gain.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA0Gain.SmallChange = 1.0R
        Me.hsbPA0Gain.TabIndex = 267
        Me.hsbPA0Gain.Value = 0.0R
        '
        'btnInitialize
        '
        Me.btnInitialize.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnInitialize.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnInitialize.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnInitialize.ButtonImage = Nothing
        Me.btnInitialize.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnInitialize.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnInitialize.ButtonStateLock = False
        Me.btnInitialize.ButtonText = "Initialize"
        Me.btnInitialize.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnInitialize.Location = New System.Drawing.Point(81, 412)
        Me.btnInitialize.Name = "btnInitialize"
        Me.btnInitialize.Size = New System.Drawing.Size(60, 24)
        Me.btnInitialize.TabIndex = 271
        '
        'grpPA0
        '
        Me.grpPA0.Controls.Add(Me.hsbPA0Offset)
        Me.grpPA0.Controls.Add(Me.lblPA0Offset)
        Me.grpPA0.Controls.Add(Me.lblPA0Gain)
        Me.grpPA0.Controls.Add(Me.txtPA0Gain)
        Me.grpPA0.Controls.Add(Me.txtPA0Offset)
        Me.grpPA0.Controls.Add(Me.btnPA0ResetOffset)
        Me.grpPA0.Controls.Add(Me.btnPA0ResetGain)
        Me.grpPA0.Controls.Add(Me.hsbPA0Gain)
        Me.grpPA0.Enabled = False
        Me.grpPA0.Location = New System.Drawing.Point(337, -1)
        Me.grpPA0.Name = "grpPA0"
        Me.grpPA0.Size = New System.Drawing.Size(216, 105)
        Me.grpPA0.TabIndex = 297
        Me.grpPA0.TabStop = False
        Me.grpPA0.Text = "Preamp 1"
        '
        'grpPA2
        '
        Me.grpPA2.Controls.Add(Me.hsbPA2Offset)
        Me.grpPA2.Controls.Add(Me.lblPA2Offset)
        Me.grpPA2.Controls.Add(Me.lblPA2Gain)
        Me.grpPA2.Controls.Add(Me.txtPA2Gain)
        Me.grpPA2.Controls.Add(Me.txtPA2Offset)
        Me.grpPA2.Controls.Add(Me.btnPA2ResetOffset)
        Me.grpPA2.Controls.Add(Me.btnPA2ResetGain)
        Me.grpPA2.Controls.Add(Me.hsbPA2Gain)
        Me.grpPA2.Enabled = False
        Me.grpPA2.Location = New System.Drawing.Point(337, 223)
        Me.grpPA2.Name = "grpPA2"
        Me.grpPA2.Size = New System.Drawing.Size(216, 105)
        Me.grpPA2.TabIndex = 298
        Me.grpPA2.TabStop = False
        Me.grpPA2.Text = "Preamp 3"
        '
        'hsbPA2Offset
        '
        Me.hsbPA2Offset.CursorPosition = 34
        Me.hsbPA2Offset.CursorValue = 0.43478260869565216R
        Me.hsbPA2Offset.LargeChange = 10.0R
        Me.hsbPA2Offset.Location = New System.Drawing.Point(8, 76)
        Me.hsbPA2Offset.Maximum = 1.0R
        Me.hsbPA2Offset.Minimum = 0.0R
        Me.hsbPA2Offset.Name = "hsbPA2Offset"
        Me.hsbPA2Offset.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA2Offset.SmallChange = 1.0R
        Me.hsbPA2Offset.TabIndex = 212
        Me.hsbPA2Offset.Value = 0.0R
        '
        'lblPA2Offset
        '
        Me.lblPA2Offset.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA2Offset.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA2Offset.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA2Offset.LabelText = "Offset [V]"
        Me.lblPA2Offset.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA2Offset.Location = New System.Drawing.Point(8, 59)
        Me.lblPA2Offset.Name = "lblPA2Offset"
        Me.lblPA2Offset.Size = New System.Drawing.Size(200, 16)
        Me.lblPA2Offset.TabIndex = 213
        '
        'lblPA2Gain
        '
        Me.lblPA2Gain.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA2Gain.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA2Gain.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA2Gain.LabelText = "VGA Gain [V/V]"
        Me.lblPA2Gain.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA2Gain.Location = New System.Drawing.Point(8, 16)
        Me.lblPA2Gain.Name = "lblPA2Gain"
        Me.lblPA2Gain.Size = New System.Drawing.Size(200, 16)
        Me.lblPA2Gain.TabIndex = 214
        '
        'txtPA2Gain
        '
        Me.txtPA2Gain.Location = New System.Drawing.Point(120, 33)
        Me.txtPA2Gain.Name = "txtPA2Gain"
        Me.txtPA2Gain.ReadOnly = True
        Me.txtPA2Gain.Size = New System.Drawing.Size(48, 20)
        Me.txtPA2Gain.TabIndex = 215
        Me.txtPA2Gain.Text = "0.000"
        '
        'txtPA2Offset
        '
        Me.txtPA2Offset.Location = New System.Drawing.Point(120, 76)
        Me.txtPA2Offset.Name = "txtPA2Offset"
        Me.txtPA2Offset.ReadOnly = True
        Me.txtPA2Offset.Size = New System.Drawing.Size(48, 20)
        Me.txtPA2Offset.TabIndex = 216
        Me.txtPA2Offset.Text = "0.000"
        '
        'btnPA2ResetOffset
        '
        Me.btnPA2ResetOffset.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA2ResetOffset.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA2ResetOffset.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA2ResetOffset.ButtonImage = Nothing
        Me.btnPA2ResetOffset.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA2ResetOffset.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA2ResetOffset.ButtonStateLock = False
        Me.btnPA2ResetOffset.ButtonText = "Reset"
        Me.btnPA2ResetOffset.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA2ResetOffset.Location = New System.Drawing.Point(169, 76)
        Me.btnPA2ResetOffset.Name = "btnPA2ResetOffset"
        Me.btnPA2ResetOffset.Size = New System.Drawing.Size(40, 20)
        Me.btnPA2ResetOffset.TabIndex = 269
        '
        'btnPA2ResetGain
        '
        Me.btnPA2ResetGain.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA2ResetGain.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA2ResetGain.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA2ResetGain.ButtonImage = Nothing
        Me.btnPA2ResetGain.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA2ResetGain.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA2ResetGain.ButtonStateLock = False
        Me.btnPA2ResetGain.ButtonText = "Reset"
        Me.btnPA2ResetGain.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA2ResetGain.Location = New System.Drawing.Point(169, 33)
        Me.btnPA2ResetGain.Name = "btnPA2ResetGain"
        Me.btnPA2ResetGain.Size = New System.Drawing.Size(40, 20)
        Me.btnPA2ResetGain.TabIndex = 268
        '
        'hsbPA2Gain
        '
        Me.hsbPA2Gain.CursorPosition = 39
        Me.hsbPA2Gain.CursorValue = 0.5072463768115942R
        Me.hsbPA2Gain.LargeChange = 10.0R
        Me.hsbPA2Gain.Location = New System.Drawing.Point(8, 33)
        Me.hsbPA2Gain.Maximum = 1.0R
        Me.hsbPA2Gain.Minimum = 0.0R
        Me.hsbPA2Gain.Name = "hsbPA2Gain"
        Me.hsbPA2Gain.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA2Gain.SmallChange = 1.0R
        Me.hsbPA2Gain.TabIndex = 267
        Me.hsbPA2Gain.Value = 0.0R
        '
        'grpPA3
        '
        Me.grpPA3.Controls.Add(Me.hsbPA3Offset)
        Me.grpPA3.Controls.Add(Me.lblPA3Offset)
        Me.grpPA3.Controls.Add(Me.lblPA3Gain)
        Me.grpPA3.Controls.Add(Me.txtPA3Gain)
        Me.grpPA3.Controls.Add(Me.txtPA3Offset)
        Me.grpPA3.Controls.Add(Me.btnPA3ResetOffset)
        Me.grpPA3.Controls.Add(Me.btnPA3ResetGain)
        Me.grpPA3.Controls.Add(Me.hsbPA3Gain)
        Me.grpPA3.Enabled = False
        Me.grpPA3.Location = New System.Drawing.Point(337, 335)
        Me.grpPA3.Name = "grpPA3"
        Me.grpPA3.Size = New System.Drawing.Size(216, 105)
        Me.grpPA3.TabIndex = 299
        Me.grpPA3.TabStop = False
        Me.grpPA3.Text = "Preamp 4"
        '
        'hsbPA3Offset
        '
        Me.hsbPA3Offset.CursorPosition = 34
        Me.hsbPA3Offset.CursorValue = 0.43478260869565216R
        Me.hsbPA3Offset.LargeChange = 10.0R
        Me.hsbPA3Offset.Location = New System.Drawing.Point(8, 76)
        Me.hsbPA3Offset.Maximum = 1.0R
        Me.hsbPA3Offset.Minimum = 0.0R
        Me.hsbPA3Offset.Name = "hsbPA3Offset"
        Me.hsbPA3Offset.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA3Offset.SmallChange = 1.0R
        Me.hsbPA3Offset.TabIndex = 212
        Me.hsbPA3Offset.Value = 0.0R
        '
        'lblPA3Offset
        '
        Me.lblPA3Offset.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA3Offset.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA3Offset.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA3Offset.LabelText = "Offset [V]"
        Me.lblPA3Offset.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA3Offset.Location = New System.Drawing.Point(8, 59)
        Me.lblPA3Offset.Name = "lblPA3Offset"
        Me.lblPA3Offset.Size = New System.Drawing.Size(200, 16)
        Me.lblPA3Offset.TabIndex = 213
        '
        'lblPA3Gain
        '
        Me.lblPA3Gain.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA3Gain.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA3Gain.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA3Gain.LabelText = "VGA Gain [V/V]"
        Me.lblPA3Gain.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA3Gain.Location = New System.Drawing.Point(8, 16)
        Me.lblPA3Gain.Name = "lblPA3Gain"
        Me.lblPA3Gain.Size = New System.Drawing.Size(200, 16)
        Me.lblPA3Gain.TabIndex = 214
        '
        'txtPA3Gain
        '
        Me.txtPA3Gain.Location = New System.Drawing.Point(120, 33)
        Me.txtPA3Gain.Name = "txtPA3Gain"
        Me.txtPA3Gain.ReadOnly = True
        Me.txtPA3Gain.Size = New System.Drawing.Size(48, 20)
        Me.txtPA3Gain.TabIndex = 215
        Me.txtPA3Gain.Text = "0.000"
        '
        'txtPA3Offset
        '
        Me.txtPA3Offset.Location = New System.Drawing.Point(120, 76)
        Me.txtPA3Offset.Name = "txtPA3Offset"
        Me.txtPA3Offset.ReadOnly = True
        Me.txtPA3Offset.Size = New System.Drawing.Size(48, 20)
        Me.txtPA3Offset.TabIndex = 216
        Me.txtPA3Offset.Text = "0.000"
        '
        'btnPA3ResetOffset
        '
        Me.btnPA3ResetOffset.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA3ResetOffset.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA3ResetOffset.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA3ResetOffset.ButtonImage = Nothing
        Me.btnPA3ResetOffset.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA3ResetOffset.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA3ResetOffset.ButtonStateLock = False
        Me.btnPA3ResetOffset.ButtonText = "Reset"
        Me.btnPA3ResetOffset.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA3ResetOffset.Location = New System.Drawing.Point(169, 76)
        Me.btnPA3ResetOffset.Name = "btnPA3ResetOffset"
        Me.btnPA3ResetOffset.Size = New System.Drawing.Size(40, 20)
        Me.btnPA3ResetOffset.TabIndex = 269
        '
        'btnPA3ResetGain
        '
        Me.btnPA3ResetGain.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA3ResetGain.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA3ResetGain.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA3ResetGain.ButtonImage = Nothing
        Me.btnPA3ResetGain.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA3ResetGain.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA3ResetGain.ButtonStateLock = False
        Me.btnPA3ResetGain.ButtonText = "Reset"
        Me.btnPA3ResetGain.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA3ResetGain.Location = New System.Drawing.Point(169, 33)
        Me.btnPA3ResetGain.Name = "btnPA3ResetGain"
        Me.btnPA3ResetGain.Size = New System.Drawing.Size(40, 20)
        Me.btnPA3ResetGain.TabIndex = 268
        '
        'hsbPA3Gain
        '
        Me.hsbPA3Gain.CursorPosition = 39
        Me.hsbPA3Gain.CursorValue = 0.5072463768115942R
        Me.hsbPA3Gain.LargeChange = 10.0R
        Me.hsbPA3Gain.Location = New System.Drawing.Point(8, 33)
        Me.hsbPA3Gain.Maximum = 1.0R
        Me.hsbPA3Gain.Minimum = 0.0R
        Me.hsbPA3Gain.Name = "hsbPA3Gain"
        Me.hsbPA3Gain.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA3Gain.SmallChange = 1.0R
        Me.hsbPA3Gain.TabIndex = 267
        Me.hsbPA3Gain.Value = 0.0R
        '
        'grpPA1
        '
        Me.grpPA1.Controls.Add(Me.hsbPA1Offset)
        Me.grpPA1.Controls.Add(Me.lblPA1Offset)
        Me.grpPA1.Controls.Add(Me.lblPA1Gain)
        Me.grpPA1.Controls.Add(Me.txtPA1Gain)
        Me.grpPA1.Controls.Add(Me.txtPA1Offset)
        Me.grpPA1.Controls.Add(Me.btnPA1ResetOffset)
        Me.grpPA1.Controls.Add(Me.btnPA1ResetGain)
        Me.grpPA1.Controls.Add(Me.hsbPA1Gain)
        Me.grpPA1.Enabled = False
        Me.grpPA1.Location = New System.Drawing.Point(337, 111)
        Me.grpPA1.Name = "grpPA1"
        Me.grpPA1.Size = New System.Drawing.Size(216, 105)
        Me.grpPA1.TabIndex = 300
        Me.grpPA1.TabStop = False
        Me.grpPA1.Text = "Preamp 2"
        '
        'hsbPA1Offset
        '
        Me.hsbPA1Offset.CursorPosition = 34
        Me.hsbPA1Offset.CursorValue = 0.43478260869565216R
        Me.hsbPA1Offset.LargeChange = 10.0R
        Me.hsbPA1Offset.Location = New System.Drawing.Point(8, 76)
        Me.hsbPA1Offset.Maximum = 1.0R
        Me.hsbPA1Offset.Minimum = 0.0R
        Me.hsbPA1Offset.Name = "hsbPA1Offset"
        Me.hsbPA1Offset.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA1Offset.SmallChange = 1.0R
        Me.hsbPA1Offset.TabIndex = 212
        Me.hsbPA1Offset.Value = 0.0R
        '
        'lblPA1Offset
        '
        Me.lblPA1Offset.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA1Offset.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA1Offset.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA1Offset.LabelText = "Offset [V]"
        Me.lblPA1Offset.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA1Offset.Location = New System.Drawing.Point(8, 59)
        Me.lblPA1Offset.Name = "lblPA1Offset"
        Me.lblPA1Offset.Size = New System.Drawing.Size(200, 16)
        Me.lblPA1Offset.TabIndex = 213
        '
        'lblPA1Gain
        '
        Me.lblPA1Gain.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPA1Gain.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblPA1Gain.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblPA1Gain.LabelText = "VGA Gain [V/V]"
        Me.lblPA1Gain.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPA1Gain.Location = New System.Drawing.Point(8, 16)
        Me.lblPA1Gain.Name = "lblPA1Gain"
        Me.lblPA1Gain.Size = New System.Drawing.Size(200, 16)
        Me.lblPA1Gain.TabIndex = 214
        '
        'txtPA1Gain
        '
        Me.txtPA1Gain.Location = New System.Drawing.Point(120, 33)
        Me.txtPA1Gain.Name = "txtPA1Gain"
        Me.txtPA1Gain.ReadOnly = True
        Me.txtPA1Gain.Size = New System.Drawing.Size(48, 20)
        Me.txtPA1Gain.TabIndex = 215
        Me.txtPA1Gain.Text = "0.000"
        '
        'txtPA1Offset
        '
        Me.txtPA1Offset.Location = New System.Drawing.Point(120, 76)
        Me.txtPA1Offset.Name = "txtPA1Offset"
        Me.txtPA1Offset.ReadOnly = True
        Me.txtPA1Offset.Size = New System.Drawing.Size(48, 20)
        Me.txtPA1Offset.TabIndex = 216
        Me.txtPA1Offset.Text = "0.000"
        '
        'btnPA1ResetOffset
        '
        Me.btnPA1ResetOffset.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA1ResetOffset.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA1ResetOffset.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA1ResetOffset.ButtonImage = Nothing
        Me.btnPA1ResetOffset.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA1ResetOffset.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA1ResetOffset.ButtonStateLock = False
        Me.btnPA1ResetOffset.ButtonText = "Reset"
        Me.btnPA1ResetOffset.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA1ResetOffset.Location = New System.Drawing.Point(169, 76)
        Me.btnPA1ResetOffset.Name = "btnPA1ResetOffset"
        Me.btnPA1ResetOffset.Size = New System.Drawing.Size(40, 20)
        Me.btnPA1ResetOffset.TabIndex = 269
        '
        'btnPA1ResetGain
        '
        Me.btnPA1ResetGain.ButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.btnPA1ResetGain.ButtonGradientColor1 = System.Drawing.Color.WhiteSmoke
        Me.btnPA1ResetGain.ButtonGradientColor2 = System.Drawing.Color.LightGray
        Me.btnPA1ResetGain.ButtonImage = Nothing
        Me.btnPA1ResetGain.ButtonImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA1ResetGain.ButtonState = CType(0, dragonGB.dragonGB.States)
        Me.btnPA1ResetGain.ButtonStateLock = False
        Me.btnPA1ResetGain.ButtonText = "Reset"
        Me.btnPA1ResetGain.ButtonTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPA1ResetGain.Location = New System.Drawing.Point(169, 33)
        Me.btnPA1ResetGain.Name = "btnPA1ResetGain"
        Me.btnPA1ResetGain.Size = New System.Drawing.Size(40, 20)
        Me.btnPA1ResetGain.TabIndex = 268
        '
        'hsbPA1Gain
        '
        Me.hsbPA1Gain.CursorPosition = 39
        Me.hsbPA1Gain.CursorValue = 0.5072463768115942R
        Me.hsbPA1Gain.LargeChange = 10.0R
        Me.hsbPA1Gain.Location = New System.Drawing.Point(8, 33)
        Me.hsbPA1Gain.Maximum = 1.0R
        Me.hsbPA1Gain.Minimum = 0.0R
        Me.hsbPA1Gain.Name = "hsbPA1Gain"
        Me.hsbPA1Gain.Size = New System.Drawing.Size(110, 16)
        Me.hsbPA1Gain.SmallChange = 1.0R
        Me.hsbPA1Gain.TabIndex = 267
        Me.hsbPA1Gain.Value = 0.0R
        '
        'lblFilterBankSelect
        '
        Me.lblFilterBankSelect.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblFilterBankSelect.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblFilterBankSelect.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblFilterBankSelect.LabelText = "Filter Bank Select"
        Me.lblFilterBankSelect.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFilterBankSelect.Location = New System.Drawing.Point(145, 357)
        Me.lblFilterBankSelect.Name = "lblFilterBankSelect"
        Me.lblFilterBankSelect.Size = New System.Drawing.Size(141, 16)
        Me.lblFilterBankSelect.TabIndex = 304
        '
        'cboFilterBankSelect
        '
        Me.cboFilterBankSelect.FormattingEnabled = True
        Me.cboFilterBankSelect.Items.AddRange(New Object() {"Bank 1 [0.75 MHz]", "Bank 2 [1.25 MHz] ", "Bank 3 [2.50 MHz]", "Bank 4 [5.00 MHz]", "None"})
        Me.cboFilterBankSelect.Location = New System.Drawing.Point(145, 374)
        Me.cboFilterBankSelect.Name = "cboFilterBankSelect"
        Me.cboFilterBankSelect.Size = New System.Drawing.Size(141, 21)
        Me.cboFilterBankSelect.TabIndex = 303
        '
        'lblModeSelect
        '
        Me.lblModeSelect.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblModeSelect.LabelGradientColor1 = System.Drawing.Color.FromArgb(183, 178, 227)
        Me.lblModeSelect.LabelGradientColor2 = System.Drawing.Color.White
        Me.lblModeSelect.LabelText = "Mode Select"
        Me.lblModeSelect.LabelTextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblModeSelect.Location = New System.Drawing.Point(145, 397)
        Me.lblModeSelect.Name = "lblModeSelect"
        Me.lblModeSelect.Size = New System.Drawing.Size(141, 16)
        Me.lblModeSelect.TabIndex = 306
        '
        'cboModeSelect
        '
        Me.cboModeSelect.FormattingEnabled = True
        Me.cboModeSelect.Items.AddRange(New Object() {"Galvo", "AOD"})
        Me.cboModeSelect.Location = New System.Drawing.Point(145, 414)
        Me.cboModeSelect.Name = "cboModeSelect"
        Me.cboModeSelect.Size = New System.Drawing.Size(141, 21)
        Me.cboModeSelect.TabIndex = 305
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Preamplifier_0", "Preamplifier_1"})
        Me.ComboBox1.Location = New System.Drawing.Point(2, 356)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(137, 21)
        Me.ComboBox1.TabIndex = 307
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(552, 439)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.lblModeSelect)
        Me.Controls.Add(Me.cboModeSelect)
        Me.Controls.Add(Me.lblFilterBankSelect)
        Me.Controls.Add(Me.cboFilterBankSelect)
        Me.Controls.Add(Me.grpPA1)
        Me.Controls.Add(Me.grpPA3)
        Me.Controls.Add(Me.grpPA2)
        Me.Controls.Add(Me.grpPA0)
        Me.Controls.Add(Me.btnInitialize)
        Me.Controls.Add(Me.btnClearStatus)
        Me.Controls.Add(Me.btnResetDevice)
        Me.Controls.Add(Me.btnDeviceConnection)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lstStatus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.grpPA0.ResumeLayout(False)
        Me.grpPA0.PerformLayout()
        Me.grpPA2.ResumeLayout(False)
        Me.grpPA2.PerformLayout()
        Me.grpPA3.ResumeLayout(False)
        Me.grpPA3.PerformLayout()
        Me.grpPA1.ResumeLayout(False)
        Me.grpPA1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstStatus As System.Windows.Forms.ListBox
    Friend WithEvents lblStatus As dragonGL.dragonGL
    Friend WithEvents btnClearStatus As dragonGB.dragonGB
    Friend WithEvents btnDeviceConnection As dragonGB.dragonGB
    Friend WithEvents btnResetDevice As dragonGB.dragonGB
    Friend WithEvents btnPA0ResetGain As dragonGB.dragonGB
    Friend WithEvents btnPA0ResetOffset As dragonGB.dragonGB
    Friend WithEvents btnInitialize As dragonGB.dragonGB
    Friend WithEvents hsbPA0Offset As dragonHSB.dragonHSB
    Friend WithEvents lblPA0Offset As dragonGL.dragonGL
    Friend WithEvents lblPA0Gain As dragonGL.dragonGL
    Friend WithEvents txtPA0Gain As System.Windows.Forms.TextBox
    Friend WithEvents txtPA0Offset As System.Windows.Forms.TextBox
    Friend WithEvents hsbPA0Gain As dragonHSB.dragonHSB
    Friend WithEvents hsbPA2Offset As dragonHSB.dragonHSB
    Friend WithEvents lblPA2Offset As dragonGL.dragonGL
    Friend WithEvents lblPA2Gain As dragonGL.dragonGL
    Friend WithEvents txtPA2Gain As System.Windows.Forms.TextBox
    Friend WithEvents txtPA2Offset As System.Windows.Forms.TextBox
    Friend WithEvents btnPA2ResetOffset As dragonGB.dragonGB
    Friend WithEvents btnPA2ResetGain As dragonGB.dragonGB
    Friend WithEvents hsbPA2Gain As dragonHSB.dragonHSB
    Friend WithEvents hsbPA3Offset As dragonHSB.dragonHSB
    Friend WithEvents lblPA3Offset As dragonGL.dragonGL
    Friend WithEvents lblPA3Gain As dragonGL.dragonGL
    Friend WithEvents txtPA3Gain As System.Windows.Forms.TextBox
    Friend WithEvents txtPA3Offset As System.Windows.Forms.TextBox
    Friend WithEvents btnPA3ResetOffset As dragonGB.dragonGB
    Friend WithEvents btnPA3ResetGain As dragonGB.dragonGB
    Friend WithEvents hsbPA3Gain As dragonHSB.dragonHSB
    Friend WithEvents hsbPA1Offset As dragonHSB.dragonHSB
    Friend WithEvents lblPA1Offset As dragonGL.dragonGL
    Friend WithEvents lblPA1Gain As dragonGL.dragonGL
    Friend WithEvents txtPA1Gain As System.Windows.Forms.TextBox
    Friend WithEvents txtPA1Offset As System.Windows.Forms.TextBox
    Friend WithEvents btnPA1ResetOffset As dragonGB.dragonGB
    Friend WithEvents btnPA1ResetGain As dragonGB.dragonGB
    Friend WithEvents hsbPA1Gain As dragonHSB.dragonHSB
    Friend WithEvents grpPA0 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPA2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPA3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpPA1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFilterBankSelect As dragonGL.dragonGL
    Friend WithEvents cboFilterBankSelect As System.Windows.Forms.ComboBox
    Friend WithEvents lblModeSelect As dragonGL.dragonGL
    Friend WithEvents cboModeSelect As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
