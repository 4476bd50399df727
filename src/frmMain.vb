''' <summary>
''' A Windows Forms front panel that drives up to four preamplifier channels over one USB device
''' held in clsPA. On load, ConfigurePreamps reads config.ini to learn which channels are present,
''' their I2C addresses, and the shared gain and offset ranges. It then sets up and enables the
''' scroll bars of each present channel. The Connect button opens, resets and purges the device step
''' by step, logging each step to the status list. Initialize then pushes a default gain, offset and
''' filter bank to every present channel. After that, the scroll bars, reset buttons and two combo
''' boxes turn user choices into I2C writes through the SetPreamp methods, which scale values with
''' ConvertPreampGain and ConvertPreampOffset, while blnReady keeps the combo boxes from writing
''' before Initialize has run.
''' </summary>
Public Class frmMain

#Region " Class-level Declarations "

    ''' <summary>
    ''' Set to True only near the end of Initialize's default setup and never set back to False in
    ''' this class. The two combo-box handlers check it, so their SelectedIndexChanged events send
    ''' nothing to hardware before then. That includes the events fired when Initialize itself sets
    ''' the indices on its first run.
    ''' </summary>
    Private blnReady As Boolean = False                 ' Flag
    ''' <summary>
    ''' This colour pair is what ChangeButtonColor restores on OFF; ON uses a fixed pair of its own
    ''' instead.
    ''' </summary>
    Private buttonGradientColor1 As Color = Color.White     ' Button gradient normal color 1
    Private buttonGradientColor2 As Color = Color.LightGray ' Button gradient normal color 2
    ''' <summary>
    ''' Every USB, port and I2C call in this form goes through this one instance, so the state set
    ''' up by the Connect button lives here for all later gain, offset, filter and mode writes.
    ''' </summary>
    Private clsPA As New clsPreamplifier                ' Preamp object
    ''' <summary>
    ''' The offset range and step sizes are read from config.ini and stay 0 unless at least one
    ''' preamp is marked present. Minimum and Maximum also define the linear scale used by
    ''' ConvertPreampOffset.
    ''' </summary>
    Private dblPreampOffsetLargeChange As Double = 0.0  ' scroll bar property
    Private dblPreampOffsetMaximum As Double = 0.0      ' scroll bar property
    Private dblPreampOffsetMinimum As Double = 0.0      ' scroll bar property
    Private dblPreampOffsetSmallChange As Double = 0.0  ' scroll bar property
    ''' <summary>
    ''' These are the gain counterparts, used by ConvertPreampGain. The minimum is also the default
    ''' gain that Initialize sends and that the reset buttons restore through the scroll bar
    ''' minimum.
    ''' </summary>
    Private dblPreampVGAGainLargeChange As Double = 0.0 ' scroll bar property
    Private dblPreampVGAGainMaximum As Double = 0.0     ' scroll bar property
    Private dblPreampVGAGainMinimum As Double = 0.0     ' scroll bar property
    Private dblPreampVGAGainSmallChange As Double = 0.0 ' scroll bar property
    ''' <summary>
    ''' The array has four entries, indices 0 to 3; index n matches ini keys numbered n+1 and
    ''' controls numbered n. Only the value 1 counts as present in every check in this form, and any
    ''' other value is treated as absent.
    ''' </summary>
    Private intPreampPresent(3) As Integer              ' index = preamp
    ''' <summary>
    ''' These per-preamp I2C addresses are filled only for present preamps; absent ones keep their
    ''' initial 0.
    ''' </summary>
    Private preAmpDigPotAddress(3) As Integer           ' index = preamp
    Private preAmpDualQuadSwitchAddress(3) As Integer   ' index = preamp
    Private preAmpFilterBankMuxAddress(3) As Integer    ' index = preamp
    Private preAmpI2CMuxAddress(3) As Integer           ' index = preamp
    Private preAmpOctalSwitchAddress(3) As Integer      ' index = preamp
    ''' <summary>
    ''' The ini file sits next to the executable. Both ConfigurePreamps and its GetString calls read
    ''' from this path.
    ''' </summary>
    Private strConfigIniPath As String = Application.StartupPath & "\config.ini"

#End Region

#Region "Main Method"

    ''' <summary>The main entry point for the application.</summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the form's default instance as the main window on a single-threaded apartment
        ' thread.
        Application.Run(My.Forms.frmMain)
    End Sub

#End Region

#Region " Event Procedures "

    ''' <summary>
    ''' The reset writes the scroll bar's minimum to hardware first and then moves the bar and text
    ''' box to match. SetPreampGain catches its own errors, so the controls still move even when the
    ''' write failed. The same pattern repeats for the other three preamps.
    ''' </summary>
    Private Sub btnPA0ResetGain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA0ResetGain.Click
        Try
            SetPreampGain(0, preAmpDigPotAddress(0), hsbPA0Gain.Minimum)
            hsbPA0Gain.Value = hsbPA0Gain.Minimum
            txtPA0Gain.Text = Format(hsbPA0Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' This sends offset value 0, not the scroll bar minimum. With an offset range of -5 to 5,
    ''' ConvertPreampOffset maps 0 to Floor(255 * 0.5) = 127, the middle of the pot range.
    ''' </summary>
    Private Sub btnPA0ResetOffset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA0ResetOffset.Click
        Try
            SetPreampOffset(0, preAmpDigPotAddress(0), 0)
            hsbPA0Offset.Value = 0
            txtPA0Offset.Text = Format(0, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' EndScroll writes to hardware once, when the drag ends. Scroll below only updates the text
    ''' box, so intermediate positions are never sent.
    ''' </summary>
    Private Sub hsbPA0Gain_EndScroll() Handles hsbPA0Gain.EndScroll  ' Preamp 0 gain
        Try
            SetPreampGain(0, preAmpDigPotAddress(0), hsbPA0Gain.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the bar position with three decimals, so a value of 3 appears as "3.000".
    ''' </summary>
    Private Sub hsbPA0Gain_Scroll() Handles hsbPA0Gain.Scroll   ' Preamp 0 gain
        Try
            txtPA0Gain.Text = Format(hsbPA0Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA0Offset_EndScroll() Handles hsbPA0Offset.EndScroll ' Preamp 0 offset
        Try
            SetPreampOffset(0, preAmpDigPotAddress(0), hsbPA0Offset.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA0Offset_Scroll() Handles hsbPA0Offset.Scroll ' Preamp 0 offset
        Try
            txtPA0Offset.Text = Format(hsbPA0Offset.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' This is preamp 1's copy of the preamp 0 handlers; index 1 picks this channel's mux and pot
    ''' addresses in every call below.
    ''' </summary>
    Private Sub btnPA1ResetGain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA1ResetGain.Click
        Try
            SetPreampGain(1, preAmpDigPotAddress(1), hsbPA1Gain.Minimum)
            hsbPA1Gain.Value = hsbPA1Gain.Minimum
            txtPA1Gain.Text = Format(hsbPA1Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Offset reset for preamp 1; as with preamp 0, the value sent is 0 rather than the bar's
    ''' minimum.
    ''' </summary>
    Private Sub btnPA1ResetOffset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA1ResetOffset.Click
        Try
            SetPreampOffset(1, preAmpDigPotAddress(1), 0)
            hsbPA1Offset.Value = 0
            txtPA1Offset.Text = Format(0, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub hsbPA1Gain_EndScroll() Handles hsbPA1Gain.EndScroll  ' Preamp 1 gain
        Try
            SetPreampGain(1, preAmpDigPotAddress(1), hsbPA1Gain.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA1Gain_Scroll() Handles hsbPA1Gain.Scroll   ' Preamp 1 gain
        Try
            txtPA1Gain.Text = Format(hsbPA1Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA1Offset_EndScroll() Handles hsbPA1Offset.EndScroll ' Preamp 1 offset
        Try
            SetPreampOffset(1, preAmpDigPotAddress(1), hsbPA1Offset.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA1Offset_Scroll() Handles hsbPA1Offset.Scroll ' Preamp 1 offset
        Try
            txtPA1Offset.Text = Format(hsbPA1Offset.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' This is preamp 2's copy of the same handler set, using index 2 throughout.
    ''' </summary>
    Private Sub btnPA2ResetGain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA2ResetGain.Click
        Try
            SetPreampGain(2, preAmpDigPotAddress(2), hsbPA2Gain.Minimum)
            hsbPA2Gain.Value = hsbPA2Gain.Minimum
            txtPA2Gain.Text = Format(hsbPA2Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub btnPA2ResetOffset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA2ResetOffset.Click
        Try
            SetPreampOffset(2, preAmpDigPotAddress(2), 0)
            hsbPA2Offset.Value = 0
            txtPA2Offset.Text = Format(0, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub hsbPA2Gain_EndScroll() Handles hsbPA2Gain.EndScroll  ' Preamp 2 gain
        Try
            SetPreampGain(2, preAmpDigPotAddress(2), hsbPA2Gain.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA2Gain_Scroll() Handles hsbPA2Gain.Scroll   ' Preamp 2 gain
        Try
            txtPA2Gain.Text = Format(hsbPA2Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA2Offset_EndScroll() Handles hsbPA2Offset.EndScroll ' Preamp 2 offset
        Try
            SetPreampOffset(2, preAmpDigPotAddress(2), hsbPA2Offset.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA2Offset_Scroll() Handles hsbPA2Offset.Scroll ' Preamp 2 offset
        Try
            txtPA2Offset.Text = Format(hsbPA2Offset.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' This is preamp 3's copy of the same handler set, using index 3 throughout.
    ''' </summary>
    Private Sub btnPA3ResetGain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA3ResetGain.Click
        Try
            SetPreampGain(3, preAmpDigPotAddress(3), hsbPA3Gain.Minimum)
            hsbPA3Gain.Value = hsbPA3Gain.Minimum
            txtPA3Gain.Text = Format(hsbPA3Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub btnPA3ResetOffset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPA3ResetOffset.Click
        Try
            SetPreampOffset(3, preAmpDigPotAddress(3), 0)
            hsbPA3Offset.Value = 0
            txtPA3Offset.Text = Format(0, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub hsbPA3Gain_EndScroll() Handles hsbPA3Gain.EndScroll  ' Preamp 3 gain
        Try
            SetPreampGain(3, preAmpDigPotAddress(3), hsbPA3Gain.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA3Gain_Scroll() Handles hsbPA3Gain.Scroll   ' Preamp 3 gain
        Try
            txtPA3Gain.Text = Format(hsbPA3Gain.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA3Offset_EndScroll() Handles hsbPA3Offset.EndScroll ' Preamp 3 offset
        Try
            SetPreampOffset(3, preAmpDigPotAddress(3), hsbPA3Offset.Value)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    Private Sub hsbPA3Offset_Scroll() Handles hsbPA3Offset.Scroll ' Preamp 3 offset
        Try
            txtPA3Offset.Text = Format(hsbPA3Offset.Value, "0.000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' After clearing, a status update in mode 1 would find no selected item, so every new line has
    ''' to start with a mode 0 call.
    ''' </summary>
    Private Sub btnClearStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearStatus.Click
        Try
            lstStatus.Items.Clear()     ' remove all items from list box
            ' move focus away from controls    
            Me.AvertControlFocus()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Steps through open, reset, input purge and output purge on Connect, then closes on
    ''' Disconnect. Each step's result is logged to the status list.
    ''' </summary>
    Private Sub btnDeviceConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeviceConnection.Click
        ' Enter state machine, initialize state to closed, start state machine
        Try
            ' This is the fallback when ComboBox1 holds neither listed item. The chosen string is
            ' passed to Open_USB_Device_By_Description to pick which attached device to open.
            Dim strDescription As String = "PREAMPLIFIER_0 B"
            Dim bytValue() As Byte = Nothing  ' response returned
            ' set the board description string based on combo box selection
            Select Case CStr(ComboBox1.SelectedItem)
                Case "Preamplifier_0"
                    strDescription = "PREAMPLIFIER_0 B"
                Case "Preamplifier_1"
                    strDescription = "PREAMPLIFIER_1 B"
            End Select
            ' change button to new state
            Select Case btnDeviceConnection.ButtonText
                Case "Connect"
                    '  FT STATE OPEN ENTRY CODE
                    clsPA.Open_USB_Device_By_Description(strDescription)
                    ' Each step logs its name with mode 0, then mode 1 appends PASS or FAIL to
                    ' that same line.
                    Me.UpdateStatusListBox(0, "Connect")
                    ' Each step checks FT_Status and exits on failure with the caption still
                    ' Connect, so the next click starts again from open. A device opened by an
                    ' earlier step is closed first.
                    If clsPA.FT_Status = FT_STATUS.FT_OK Then
                        Me.UpdateStatusListBox(1, "PASS")
                    Else
                        Me.UpdateStatusListBox(1, "FAIL")
                        Exit Sub
                    End If
                    '  FT STATE RESET ENTRY CODE
                    clsPA.Reset_USB_Device()
                    Me.UpdateStatusListBox(0, "Reset")
                    If clsPA.FT_Status = FT_STATUS.FT_OK Then
                        Me.UpdateStatusListBox(1, "PASS")
                    Else
                        Me.UpdateStatusListBox(1, "FAIL")
                        clsPA.Close_USB_Device()
                        Exit Sub
                    End If
                    '  FT STATE INPUT BUFFER EMPTY ENTRY CODE
                    clsPA.Purge_USB_Device_In()
                    Me.UpdateStatusListBox(0, "Input purge")
                    If clsPA.FT_Status = FT_STATUS.FT_OK Then
                        Me.UpdateStatusListBox(1, "PASS")
                    Else
                        Me.UpdateStatusListBox(1, "FAIL")
                        clsPA.Close_USB_Device()
                        Exit Sub
                    End If
                    '  FT STATE OUTPUT BUFFER EMPTY ENTRY CODE
                    clsPA.Purge_USB_Device_Out()
                    Me.UpdateStatusListBox(0, "Output purge")
                    If clsPA.FT_Status = FT_STATUS.FT_OK Then
                        Me.UpdateStatusListBox(1, "PASS")
                    Else
                        Me.UpdateStatusListBox(1, "FAIL")
                        clsPA.Close_USB_Device()
                        Exit Sub
                    End If
                    ' FT STATE IDLE ENTRY CODE
                    ' read firmware version number (duplicate first byte received)
                    bytValue = clsPA.ReadFirmwareVersion()
                    bytValue = clsPA.ReadFirmwareVersion()
                    If bytValue.Length > 0 Then
                        Me.UpdateStatusListBox(0, "USB Module Firmware Version = v." & bytValue(0))
                    End If
                    ' change state
                    btnDeviceConnection.ButtonText = "Disconnect"
                    ' change button color
                    ChangeButtonColor("ON", btnDeviceConnection)
                ' Closing is the only step in this branch. If the close fails, the caption stays
                ' Disconnect, so the next click tries the close again.
                Case "Disconnect"
                    '   FT STATE IDLE EXIT CODE
                    '   FT STATE OPEN EXIT CODE
                    clsPA.Close_USB_Device()
                    Me.UpdateStatusListBox(0, "Disconnect")
                    If clsPA.FT_Status = FT_STATUS.FT_OK Then
                        Me.UpdateStatusListBox(1, "PASS")
                    Else
                        Me.UpdateStatusListBox(1, "FAIL")
                        Exit Sub
                    End If
                    ' change state
                    btnDeviceConnection.ButtonText = "Connect"
                    ' change button color
                    ChangeButtonColor("OFF", btnDeviceConnection)
            End Select
            ' move focus away from controls    
            Me.AvertControlFocus()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Resets two port C pins, selects the default filter bank and mode in the combo boxes, and
    ''' sets blnReady. It then sends minimum gain, zero offset and filter bank 5 to each present
    ''' preamp.
    ''' </summary>
    Private Sub btnInitialize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInitialize.Click
        Try
            ' Disable Octal Switches for all Preamps
            clsPA.WritePortBit(PORT_TYPE.PORTC, PORTC_BIT_TYPE.PortC7, 0)
            clsPA.WritePortBit(PORT_TYPE.PORTC, PORTC_BIT_TYPE.PortC6, 0)
            clsPA.WritePortBit(PORT_TYPE.PORTC, PORTC_BIT_TYPE.PortC7, 1)
            clsPA.WritePortBit(PORT_TYPE.PORTC, PORTC_BIT_TYPE.PortC6, 1)
            ' default to filter bank 5
            Me.cboFilterBankSelect.SelectedIndex = 4
            ' default to Galvo mode
            Me.cboModeSelect.SelectedIndex = 0
            ' initialization completed
            blnReady = True
            ' preamplifier 0
            If Me.intPreampPresent(0) = 1 Then
                ' ConvertPreampGain maps the gain minimum to pot value 0, because both terms of
                ' its formula cancel exactly. Offset 0 lands mid-scale only when the offset range
                ' is centred on 0. Mode is not sent in this block.
                SetPreampGain(0, Me.preAmpDigPotAddress(0), Me.dblPreampVGAGainMinimum)
                SetPreampOffset(0, Me.preAmpDigPotAddress(0), 0)
                SetPreampFilterBank(0, 5)
            End If
            ' preamplifier 1
            If Me.intPreampPresent(1) = 1 Then
                SetPreampGain(1, Me.preAmpDigPotAddress(1), Me.dblPreampVGAGainMinimum)
                SetPreampOffset(1, Me.preAmpDigPotAddress(1), 0)
                SetPreampFilterBank(1, 5)
            End If
            ' preamplifier 2
            If Me.intPreampPresent(2) = 1 Then
                SetPreampGain(2, Me.preAmpDigPotAddress(2), Me.dblPreampVGAGainMinimum)
                SetPreampOffset(2, Me.preAmpDigPotAddress(2), 0)
                SetPreampFilterBank(2, 5)
            End If
            ' preamplifier 3
            If Me.intPreampPresent(3) = 1 Then
                SetPreampGain(3, Me.preAmpDigPotAddress(3), Me.dblPreampVGAGainMinimum)
                SetPreampOffset(3, Me.preAmpDigPotAddress(3), 0)
                SetPreampFilterBank(3, 5)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub btnResetDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetDevice.Click
        Try
            ' Calls the preamp object's own Reset, which is a separate method from the
            ' Reset_USB_Device call made during Connect.
            clsPA.Reset()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' The filter bank choice applies to all present preamps at once and is ignored until
    ''' Initialize has set blnReady.
    ''' </summary>
    Private Sub cboFilterBankSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFilterBankSelect.SelectedIndexChanged
        Try
            If blnReady Then
                ' SelectedIndex is zero-based while banks are numbered from 1, so index 0 selects
                ' bank 1. SetPreampFilterBank turns that number into a single-bit mask.
                If Me.intPreampPresent(0) = 1 Then SetPreampFilterBank(0, Me.cboFilterBankSelect.SelectedIndex + 1)
                If Me.intPreampPresent(1) = 1 Then SetPreampFilterBank(1, Me.cboFilterBankSelect.SelectedIndex + 1)
                If Me.intPreampPresent(2) = 1 Then SetPreampFilterBank(2, Me.cboFilterBankSelect.SelectedIndex + 1)
                If Me.intPreampPresent(3) = 1 Then SetPreampFilterBank(3, Me.cboFilterBankSelect.SelectedIndex + 1)
            End If
            ' move focus away from controls    
            Me.AvertControlFocus()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' The mode choice also applies to all present preamps, and only after blnReady is set.
    ''' </summary>
    Private Sub cboModeSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModeSelect.SelectedIndexChanged
        Try
            If blnReady Then
                ' The zero-based index is sent unchanged as the mode byte to each present preamp's
                ' octal switch.
                If Me.intPreampPresent(0) = 1 Then SetPreampMode(0, Me.cboModeSelect.SelectedIndex)
                If Me.intPreampPresent(1) = 1 Then SetPreampMode(1, Me.cboModeSelect.SelectedIndex)
                If Me.intPreampPresent(2) = 1 Then SetPreampMode(2, Me.cboModeSelect.SelectedIndex)
                If Me.intPreampPresent(3) = 1 Then SetPreampMode(3, Me.cboModeSelect.SelectedIndex)
            End If
            ' move focus away from controls    
            Me.AvertControlFocus()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' use version information in Assembly to populate window title
            Dim objAssembly As New AssemblyInfo
            Me.Text = objAssembly.Title
            ' default to Preamplifier_0
            ComboBox1.SelectedIndex = 0
            ' read preamp configuration from ini
            Me.ConfigurePreamps()
            Me.AvertControlFocus()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

#End Region

#Region " Methods "

    ''' <summary>Move focus to non-updating label control.</summary>
    Private Sub AvertControlFocus()
        Try
            ' Called after button and combo actions so that focus leaves the control just used.
            lblStatus.Select()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>Toggle button colors.</summary>
    ''' <param name="strMode">String to indicate ON or OFF state.</param>
    ''' <param name="btn">Object reference for button that requires an appearance change.</param>
    Private Sub ChangeButtonColor(ByVal strMode As String, ByRef btn As dragonGB.dragonGB)
        Try
            ' Any string other than ON or OFF leaves the button colours unchanged.
            Select Case strMode
                Case Is = "ON"
                    btn.ButtonGradientColor1 = Color.FromArgb(255, 199, 255, 203)
                    btn.ButtonGradientColor2 = Color.FromArgb(255, 120, 206, 138)
                Case Is = "OFF"
                    btn.ButtonGradientColor1 = Me.buttonGradientColor1
                    btn.ButtonGradientColor2 = Me.buttonGradientColor2
            End Select
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace & vbCrLf & "Case Is = " & strMode)
        End Try
    End Sub

    ''' <summary>Reads valid preamp settings from ini file.</summary>
    Private Sub ConfigurePreamps()
        Try
            ' see if at least one preamp is present to determine whether to read all preamp settings
            Me.intPreampPresent(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1Present", String.Empty)
            Me.intPreampPresent(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2Present", String.Empty)
            Me.intPreampPresent(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3Present", String.Empty)
            Me.intPreampPresent(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4Present", String.Empty)
            Dim blnPreampPresent As Boolean = False
            ' The loop stops at the first present preamp, since one is enough to justify reading
            ' the shared ranges.
            For index As Integer = 0 To 3
                If Me.intPreampPresent(index) = 1 Then
                    blnPreampPresent = True
                    Exit For
                End If
            Next
            ' The ranges are shared by all four preamps. When none is present they stay 0, and no
            ' scroll bar is configured either.
            If blnPreampPresent Then
                ' read misc. preamplifier settings
                Me.dblPreampOffsetLargeChange = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpOffsetLargeChange", String.Empty)
                Me.dblPreampOffsetMaximum = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpOffsetMaximum", String.Empty)
                Me.dblPreampOffsetMinimum = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpOffsetMinimum", String.Empty)
                Me.dblPreampOffsetSmallChange = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpOffsetSmallChange", String.Empty)
                Me.dblPreampVGAGainLargeChange = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpVGAGainLargeChange", String.Empty)
                Me.dblPreampVGAGainMaximum = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpVGAGainMaximum", String.Empty)
                Me.dblPreampVGAGainMinimum = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpVGAGainMinimum", String.Empty)
                Me.dblPreampVGAGainSmallChange = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmpVGAGainSmallChange", String.Empty)
            End If

            ' Array index 0 goes with ini keys numbered 1 and controls numbered 0, so array index
            ' n is preAmp(n+1) in config.ini.
            If Me.intPreampPresent(0) = 1 Then
                ' read I2C addresses for preamp 1
                Me.preAmpDigPotAddress(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1DigPotAddress", String.Empty)
                Me.preAmpDualQuadSwitchAddress(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1DualQuadSwitchAddress", String.Empty)
                Me.preAmpFilterBankMuxAddress(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1FilterBankMuxAddress", String.Empty)
                Me.preAmpI2CMuxAddress(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1I2CMuxAddress", String.Empty)
                Me.preAmpOctalSwitchAddress(0) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp1OctalSwitchAddress", String.Empty)
                ' set user interface for preamp 1 settings
                Me.hsbPA0Gain.LargeChange = Me.dblPreampVGAGainLargeChange
                Me.hsbPA0Gain.Maximum = Me.dblPreampVGAGainMaximum
                Me.hsbPA0Gain.Minimum = Me.dblPreampVGAGainMinimum
                Me.hsbPA0Gain.SmallChange = Me.dblPreampVGAGainSmallChange
                Me.hsbPA0Gain.Value = Me.dblPreampVGAGainMinimum
                Me.txtPA0Gain.Text = Format(Me.dblPreampVGAGainMinimum, "0.000")
                Me.hsbPA0Offset.LargeChange = Me.dblPreampOffsetLargeChange
                Me.hsbPA0Offset.Maximum = Me.dblPreampOffsetMaximum
                Me.hsbPA0Offset.Minimum = Me.dblPreampOffsetMinimum
                Me.hsbPA0Offset.SmallChange = Me.dblPreampOffsetSmallChange
                Me.hsbPA0Offset.Value = 0
                Me.txtPA0Offset.Text = "0.000"
                ' enable preamp 1 controls to allow user interaction
                Me.grpPA0.Enabled = True
            End If

            ' Same block for array index 1, using ini keys numbered 2.
            If Me.intPreampPresent(1) = 1 Then
                ' read I2C addresses for preamp 2
                Me.preAmpDigPotAddress(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2DigPotAddress", String.Empty)
                Me.preAmpDualQuadSwitchAddress(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2DualQuadSwitchAddress", String.Empty)
                Me.preAmpFilterBankMuxAddress(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2FilterBankMuxAddress", String.Empty)
                Me.preAmpI2CMuxAddress(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2I2CMuxAddress", String.Empty)
                Me.preAmpOctalSwitchAddress(1) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp2OctalSwitchAddress", String.Empty)
                ' set user interface for preamp 2 settings
                Me.hsbPA1Gain.LargeChange = Me.dblPreampVGAGainLargeChange
                Me.hsbPA1Gain.Maximum = Me.dblPreampVGAGainMaximum
                Me.hsbPA1Gain.Minimum = Me.dblPreampVGAGainMinimum
                Me.hsbPA1Gain.SmallChange = Me.dblPreampVGAGainSmallChange
                Me.hsbPA1Gain.Value = Me.dblPreampVGAGainMinimum
                Me.txtPA1Gain.Text = Format(Me.dblPreampVGAGainMinimum, "0.000")
                Me.hsbPA1Offset.LargeChange = Me.dblPreampOffsetLargeChange
                Me.hsbPA1Offset.Maximum = Me.dblPreampOffsetMaximum
                Me.hsbPA1Offset.Minimum = Me.dblPreampOffsetMinimum
                Me.hsbPA1Offset.SmallChange = Me.dblPreampOffsetSmallChange
                Me.hsbPA1Offset.Value = 0
                Me.txtPA1Offset.Text = "0.000"
                ' enable preamp 2 controls to allow user interaction
                Me.grpPA1.Enabled = True
            End If

            ' Same block for array index 2, using ini keys numbered 3.
            If Me.intPreampPresent(2) = 1 Then
                ' read I2C addresses for preamp 3
                Me.preAmpDigPotAddress(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3DigPotAddress", String.Empty)
                Me.preAmpDualQuadSwitchAddress(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3DualQuadSwitchAddress", String.Empty)
                Me.preAmpFilterBankMuxAddress(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3FilterBankMuxAddress", String.Empty)
                Me.preAmpI2CMuxAddress(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3I2CMuxAddress", String.Empty)
                Me.preAmpOctalSwitchAddress(2) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp3OctalSwitchAddress", String.Empty)
                ' set user interface for preamp 3 settings
                Me.hsbPA2Gain.LargeChange = Me.dblPreampVGAGainLargeChange
                Me.hsbPA2Gain.Maximum = Me.dblPreampVGAGainMaximum
                Me.hsbPA2Gain.Minimum = Me.dblPreampVGAGainMinimum
                Me.hsbPA2Gain.SmallChange = Me.dblPreampVGAGainSmallChange
                Me.hsbPA2Gain.Value = Me.dblPreampVGAGainMinimum
                Me.txtPA2Gain.Text = Format(Me.dblPreampVGAGainMinimum, "0.000")
                Me.hsbPA2Offset.LargeChange = Me.dblPreampOffsetLargeChange
                Me.hsbPA2Offset.Maximum = Me.dblPreampOffsetMaximum
                Me.hsbPA2Offset.Minimum = Me.dblPreampOffsetMinimum
                Me.hsbPA2Offset.SmallChange = Me.dblPreampOffsetSmallChange
                Me.hsbPA2Offset.Value = 0
                Me.txtPA2Offset.Text = "0.000"
                ' enable preamp 3 controls to allow user interaction
                Me.grpPA2.Enabled = True
            End If

            ' Same block for array index 3, using ini keys numbered 4.
            If Me.intPreampPresent(3) = 1 Then
                ' read I2C addresses for preamp 4
                Me.preAmpDigPotAddress(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4DigPotAddress", String.Empty)
                Me.preAmpDualQuadSwitchAddress(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4DualQuadSwitchAddress", String.Empty)
                Me.preAmpFilterBankMuxAddress(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4FilterBankMuxAddress", String.Empty)
                Me.preAmpI2CMuxAddress(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4I2CMuxAddress", String.Empty)
                Me.preAmpOctalSwitchAddress(3) = clsINIWrapper.GetString(Me.strConfigIniPath, "preAmp", "preAmp4OctalSwitchAddress", String.Empty)
                ' set user interface for preamp 4 settings
                Me.hsbPA3Gain.LargeChange = Me.dblPreampVGAGainLargeChange
                Me.hsbPA3Gain.Maximum = Me.dblPreampVGAGainMaximum
                Me.hsbPA3Gain.Minimum = Me.dblPreampVGAGainMinimum
                Me.hsbPA3Gain.SmallChange = Me.dblPreampVGAGainSmallChange
                Me.hsbPA3Gain.Value = Me.dblPreampVGAGainMinimum
                Me.txtPA3Gain.Text = Format(Me.dblPreampVGAGainMinimum, "0.000")
                Me.hsbPA3Offset.LargeChange = Me.dblPreampOffsetLargeChange
                Me.hsbPA3Offset.Maximum = Me.dblPreampOffsetMaximum
                Me.hsbPA3Offset.Minimum = Me.dblPreampOffsetMinimum
                Me.hsbPA3Offset.SmallChange = Me.dblPreampOffsetSmallChange
                Me.hsbPA3Offset.Value = 0
                Me.txtPA3Offset.Text = "0.000"
                ' enable preamp 4 controls to allow user interaction
                Me.grpPA3.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Maps a gain linearly from the configured range to a pot byte: 255 * (gain - min) / (max -
    ''' min), rounded down. With min 0 and max 10, gain 5 gives Floor(127.5) = 127 and gain 10 gives
    ''' 255. A result below 0 or above 255, or not a number (as when max equals min), fails the
    ''' conversion to Byte. The catch then shows it, and the function returns 0 from its initial
    ''' Nothing.
    ''' </summary>
    Private Function ConvertPreampGain(ByVal gain As Double) As Byte
        ConvertPreampGain = Nothing
        Try
            ConvertPreampGain = Math.Floor(255 * ((1 / (Me.dblPreampVGAGainMaximum - Me.dblPreampVGAGainMinimum)) * gain - (1 / (Me.dblPreampVGAGainMaximum - Me.dblPreampVGAGainMinimum)) * Me.dblPreampVGAGainMinimum))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same mapping to the offset range. With -5 to 5, offset -5 gives 0, offset 0
    ''' gives 127 and offset 5 gives 255, and the same failure path returns 0.
    ''' </summary>
    Private Function ConvertPreampOffset(ByVal offset As Double) As Byte
        ConvertPreampOffset = Nothing
        Try
            ConvertPreampOffset = Math.Floor(255 * ((1 / (Me.dblPreampOffsetMaximum - Me.dblPreampOffsetMinimum)) * offset - (1 / (Me.dblPreampOffsetMaximum - Me.dblPreampOffsetMinimum)) * Me.dblPreampOffsetMinimum))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>Converts an integer into a string of zeroes and ones.</summary>
    ''' <param name="data">Source value.</param>
    ''' <param name="Precision">Number of bits.</param>
    ''' <returns>String of binary digits.</returns>
    Private Function ConvertToBinary(ByVal data As Integer, Optional ByVal Precision As Integer = 8) As String
        ' Builds the binary digits by repeated division by 2, prepending each remainder, so 200
        ' becomes "11001000". Val then reads the digit string as a decimal number so that Format
        ' can pad it to eight places: 5 gives "101", then "00000101". For zero the loop never
        ' runs, Val of the empty string gives 0, and the result is "00000000".
        Try
            Dim tmp As String = String.Empty
            While data <> 0
                tmp = data Mod 2 & tmp
                data = data \ 2
            End While
            ConvertToBinary = Format(Val(tmp), "00000000")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
            ConvertToBinary = "00000000"
        End Try
    End Function

    ''' <summary>Present the response as binary, hex and decimal values.</summary>
    ''' <param name="data">Response value.</param>
    ''' <param name="port">Port to be read.</param>
    ''' <param name="responseMode">Byte value or bit value from TRIS or PORT register.</param>
    ''' <param name="bitNumber">Bit number in port (7 MSB to 0 LSB).</param>
    Private Function FormatResponse(ByVal data As Byte, ByVal port As Integer, ByVal responseMode As Integer, Optional ByVal bitNumber As Integer = 0) As String
        ' The port index picks a name from the five-entry arrays, so an index outside 0 to 4
        ' throws and the function returns its initial empty string. A responseMode outside 0 to 3
        ' also returns empty. For example, data 10, port 1 and mode 1 give "PORTB = 00001010b, Ah,
        ' 10d".
        FormatResponse = String.Empty
        Try
            ' port and tristate based on index to ports array
            Dim strPort() As String = {"PORTA", "PORTB", "PORTC", "PORTD", "PORTE"}
            Dim strTris() As String = {"TRISA", "TRISB", "TRISC", "TRISD", "TRISE"}
            Select Case responseMode
                Case 0      ' PORT reg, bit response
                    FormatResponse = strPort(port) & "." & bitNumber & " = " & data
                Case 1      ' PORT reg, byte response (binary, hex, decimal)
                    FormatResponse = strPort(port) & " = " & Me.ConvertToBinary(data) & "b, " & Hex(data) & "h, " & data & "d"
                Case 2      ' TRIS reg, bit response
                    FormatResponse = strTris(port) & "." & bitNumber & " = " & data
                Case 3      ' TRIS reg, byte response (binary, hex, decimal)
                    FormatResponse = strTris(port) & " = " & Me.ConvertToBinary(data) & "b, " & Hex(data) & "h, " & data & "d"
            End Select
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Bank n becomes the mask 2^(n-1), so bank 5 sends 16 and bank 1 sends 1, with one bit set for
    ''' any positive bank number. Unlike gain, offset and mode, no selector value is written to the
    ''' I2C mux before this write.
    ''' </summary>
    Private Sub SetPreampFilterBank(ByVal preamp As Integer, ByVal channel As Integer)
        Try
            clsPA.WriteI2C(Me.preAmpFilterBankMuxAddress(preamp), 0, 0, 2 ^ (channel - 1))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a selector value of 4 to this preamp's I2C mux, then writes the converted gain byte
    ''' to the given pot address.
    ''' </summary>
    Private Sub SetPreampGain(ByVal preamp As Byte, ByVal digPotAddress As Integer, ByVal gain As Double)
        Try
            ' select gain address
            clsPA.WriteI2C(preAmpI2CMuxAddress(preamp), 0, 0, 4)
            ' write gain to digital potentiometer
            clsPA.WriteI2C(digPotAddress, 0, 1, ConvertPreampGain(gain))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Selects mux value 5 for this preamp, then writes the mode byte to its octal switch address.
    ''' </summary>
    Private Sub SetPreampMode(ByVal preamp As Byte, ByVal mode As Byte)
        Try
            ' select octal switch address
            clsPA.WriteI2C(preAmpI2CMuxAddress(preamp), 0, 0, 5)
            clsPA.WriteI2C(preAmpOctalSwitchAddress(preamp), 0, 0, mode)
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Selects mux value 5 for this preamp, then writes the byte that ConvertPreampOffset computes
    ''' to the given pot address. A failed conversion writes 0, just as in SetPreampGain.
    ''' </summary>
    Private Sub SetPreampOffset(ByVal preamp As Byte, ByVal digPotAddress As Integer, ByVal offset As Double)
        Try
            ' select offset address
            clsPA.WriteI2C(preAmpI2CMuxAddress(preamp), 0, 0, 5)
            ' write offset to digital potentiometer
            clsPA.WriteI2C(digPotAddress, 0, 1, ConvertPreampOffset(offset))
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 0 appends a line and selects it, and mode 1 completes that line. After "Connect" (7
    ''' characters), mode 1 with "PASS" yields "Connect", then 35 dots, then "PASS"; text already 42
    ''' or more characters long gets no dots. Mode 1 reads the selected item but writes the last
    ''' item, so it relies on the selection left by the preceding mode 0 call. With an empty list,
    ''' SelectedItem is Nothing and ToString throws into the catch. Any other mode only refreshes
    ''' the list.
    ''' </summary>
    Private Sub UpdateStatusListBox(ByVal mode As Integer, ByVal strText As String)
        Try
            Select Case mode
                Case 0
                    lstStatus.Items.Add(strText)
                    lstStatus.SelectedIndex = lstStatus.Items.Count - 1
                Case 1
                    Dim strValue As String = lstStatus.SelectedItem.ToString()
                    Dim intAmount As Integer = 42
                    lstStatus.Items(lstStatus.Items.Count - 1) = strValue.PadRight(intAmount, "."c) & strText
            End Select
            ' Repaints immediately, so each step shows up while the click handler is still
            ' running.
            lstStatus.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

#End Region

End Class
