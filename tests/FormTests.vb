''' <summary>Jobs 1 to 9: frmMain driven through its controls' own events.</summary>
Public Class FormTests

    ''' <summary>
    ''' Status lines pad their label with dots to 42 characters before PASS or FAIL, so Connect is
    ''' its 7 letters and 35 dots.
    ''' </summary>
    Private ReadOnly Connect As String = "Connect".PadRight(42, "."c)

    <Fact>
    Public Sub StartShowsTitleAndConfiguredPreamps()
        Using form As frmMain = ShowMain()
            Assert.Equal("Preamplifier Control", form.Text)
            Assert.Equal("Preamplifier_0", form.ComboBox1.SelectedItem)
            ' Only the first two preamplifier groups are enabled, and the slider checks below
            ' cover just those two.
            Assert.True(form.grpPA0.Enabled)
            Assert.True(form.grpPA1.Enabled)
            Assert.False(form.grpPA2.Enabled)
            Assert.False(form.grpPA3.Enabled)
            For Each gain As dragonHSB.dragonHSB In {form.hsbPA0Gain, form.hsbPA1Gain}
                ' Gain sliders run 1 to 5 and start at 1; offset sliders run -2.5 to 2.5 and start
                ' at 0; both step 0.1 by arrow key and 0.5 by track click.
                Assert.Equal({1.0, 5.0, 0.1, 0.5, 1.0}, {gain.Minimum, gain.Maximum, gain.SmallChange, gain.LargeChange, gain.Value})
            Next
            For Each offset As dragonHSB.dragonHSB In {form.hsbPA0Offset, form.hsbPA1Offset}
                Assert.Equal({-2.5, 2.5, 0.1, 0.5, 0.0}, {offset.Minimum, offset.Maximum, offset.SmallChange, offset.LargeChange, offset.Value})
            Next
            ' Text boxes show each slider value with three decimals.
            Assert.Equal({"1.000", "0.000", "1.000", "0.000"}, {form.txtPA0Gain.Text, form.txtPA0Offset.Text, form.txtPA1Gain.Text, form.txtPA1Offset.Text})
        End Using
    End Sub

    <Fact>
    Public Sub ConnectOpensTheBoardAndDisconnectClosesIt()
        Using form As frmMain = ShowMain()
            Dim sent As String() = Frames(Sub() Click(form.btnDeviceConnection))
            Assert.Equal({Frame(&HA8, 1), Frame(&HA8, 1)}, sent)
            Assert.Equal({Connect & "PASS", "Reset".PadRight(42, "."c) & "PASS", "Input purge".PadRight(42, "."c) & "PASS", _
                          "Output purge".PadRight(42, "."c) & "PASS", "USB Module Firmware Version = v.3"}, form.lstStatus.Items.Cast(Of String))
            Assert.Equal("Disconnect", form.btnDeviceConnection.ButtonText)
            Assert.Equal(Color.FromArgb(255, 199, 255, 203), form.btnDeviceConnection.ButtonGradientColor1)

            Click(form.btnDeviceConnection)
            Assert.Equal("Disconnect".PadRight(42, "."c) & "PASS", form.lstStatus.Items(5))
            Assert.Equal("Connect", form.btnDeviceConnection.ButtonText)
            Assert.Equal({Color.White, Color.LightGray}, {form.btnDeviceConnection.ButtonGradientColor1, form.btnDeviceConnection.ButtonGradientColor2})
            Assert.Empty(Frames(Sub() Click(form.btnResetDevice)))
        End Using
    End Sub

    <Fact>
    Public Sub ConnectToABoardNotAttachedFailsAndStops()
        Using form As frmMain = ShowMain()
            form.ComboBox1.SelectedItem = "Preamplifier_1"
            Assert.Empty(Frames(Sub() Click(form.btnDeviceConnection)))
            Assert.Equal({Connect & "FAIL"}, form.lstStatus.Items.Cast(Of String))
            Assert.Equal("Connect", form.btnDeviceConnection.ButtonText)
        End Using
    End Sub

    <Fact>
    Public Sub ResetDeviceSendsTheResetFrame()
        Using form As frmMain = Connected()
            Assert.Equal({"01 A1 A0"}, Frames(Sub() Click(form.btnResetDevice)))
        End Using
    End Sub

    <Fact>
    Public Sub InitializeSetsPortCAndEveryPresentPreamp()
        Using form As frmMain = Connected()
            Dim sent As String() = Frames(Sub() Click(form.btnInitialize))
            ' Initialize first clears port C (port 2) bits 7 and 6, then sets them, each as a
            ' write-port-bit frame. Then for preamp 0 it writes gain code 0, offset code 127 and
            ' 16 to address 32. Preamp 1 gets the same with each address one higher: 113, 45, 33.
            Assert.Equal({Frame(&HA4, 0, 2, 7, 0), Frame(&HA4, 0, 2, 6, 0), Frame(&HA4, 0, 2, 7, 1), Frame(&HA4, 0, 2, 6, 1), _
                          I2C(112, 0, 4), I2C(44, 1, 0), I2C(112, 0, 5), I2C(44, 1, 127), I2C(32, 0, 16), _
                          I2C(113, 0, 4), I2C(45, 1, 0), I2C(113, 0, 5), I2C(45, 1, 127), I2C(33, 0, 16)}, sent)
            Assert.Equal({"None", "Galvo"}, {form.cboFilterBankSelect.Text, form.cboModeSelect.Text})
        End Using
    End Sub

    <Fact>
    Public Sub GainDragShowsTheValueAndReleaseWritesIt()
        Using form As frmMain = Connected()
            ' Two pixels right of the thumb's left edge is inside the 10-pixel thumb, so the press
            ' starts a drag instead of a LargeChange step.
            Dim x As Integer = form.hsbPA0Gain.CursorPosition + 2
            Assert.Empty(Frames(Sub()
                                    Mouse(form.hsbPA0Gain, "OnMouseDown", x)
                                    ' Moving 200 pixels right clamps the value at Maximum 5; the
                                    ' text box already shows 5.000 but no frame goes out until
                                    ' release.
                                    Mouse(form.hsbPA0Gain, "OnMouseMove", x + 200)
                                End Sub))
            Assert.Equal("5.000", form.txtPA0Gain.Text)
            ' Release raises EndScroll, and the pot is written as two I2C frames: 4 to 112, then
            ' the code to 44. Gain 5 is the top of the range, so the code is 255.
            Assert.Equal({I2C(112, 0, 4), I2C(44, 1, 255)}, Frames(Sub() Mouse(form.hsbPA0Gain, "OnMouseUp", x + 200)))

            ' Reset Gain writes code 0 and puts the slider back at 1.
            Assert.Equal({I2C(112, 0, 4), I2C(44, 1, 0)}, Frames(Sub() Click(form.btnPA0ResetGain)))
            Assert.Equal(1.0, form.hsbPA0Gain.Value)
            Assert.Equal("1.000", form.txtPA0Gain.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OffsetDragWritesItAndResetGoesBackToZero()
        Using form As frmMain = Connected()
            ' Dragging offset left past the track end clamps at -2.5, the bottom of the range,
            ' code 0; preamp 1 uses 113 and 45.
            Assert.Equal({I2C(113, 0, 5), I2C(45, 1, 0)}, Frames(Sub() Drag(form.hsbPA1Offset, -200)))
            Assert.Equal("-2.500", form.txtPA1Offset.Text)

            ' Reset Offset writes 127, the code for 0 in the range -2.5 to 2.5.
            Assert.Equal({I2C(113, 0, 5), I2C(45, 1, 127)}, Frames(Sub() Click(form.btnPA1ResetOffset)))
            Assert.Equal(0.0, form.hsbPA1Offset.Value)
            Assert.Equal("0.000", form.txtPA1Offset.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PotCodeFollowsTheConfiguredRange()
        Using form As frmMain = Connected()
            ' A click on the track right of the thumb steps by LargeChange: gain 1.5, offset 0.5.
            Dim right As Integer = form.hsbPA1Gain.Width - 1
            ' A code scales the value's place in its range to 0-255 and drops the fraction: gain
            ' 1.5 is (1.5 - 1) / 4 = 0.125, and 0.125 × 255 = 31.875, so 31. The same rule gives
            ' 127 for offset 0.
            Assert.Equal({I2C(113, 0, 4), I2C(45, 1, 31)}, Frames(Sub() Mouse(form.hsbPA1Gain, "OnMouseDown", right)))
            ' Offset 0.5 is (0.5 + 2.5) / 5 = 0.6 of the range, and 0.6 × 255 = 153.
            Assert.Equal({I2C(112, 0, 5), I2C(44, 1, 153)}, Frames(Sub() Mouse(form.hsbPA0Offset, "OnMouseDown", right)))
            ' Dragging right clamps at 2.5, code 255.
            Assert.Equal({I2C(112, 0, 5), I2C(44, 1, 255)}, Frames(Sub() Drag(form.hsbPA0Offset, 200)))
            Assert.Equal("2.500", form.txtPA0Offset.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FilterBankReachesPresentPreampsOnlyAfterInitialize()
        Using form As frmMain = Connected()
            ' Before Initialize, a filter choice sends nothing.
            Assert.Empty(Frames(Sub() form.cboFilterBankSelect.SelectedIndex = 1))
            Click(form.btnInitialize)
            For index As Integer = 0 To 4
                ' Index n selects bank byte 1 << n, so index 0 sends 1 and index 4 sends 16, the
                ' byte Initialize writes. Each choice goes to 32, then to 33 for preamp 1.
                Dim bank As Byte = CByte(1 << index), selected As Integer = index
                Assert.Equal({I2C(32, 0, bank), I2C(33, 0, bank)}, Frames(Sub() form.cboFilterBankSelect.SelectedIndex = selected))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ModeReachesPresentPreampsOnlyAfterInitialize()
        Using form As frmMain = Connected()
            Assert.Empty(Frames(Sub() form.cboModeSelect.SelectedIndex = 1))
            Click(form.btnInitialize)
            For Each mode As Byte In {1, 0}
                Dim selected As Byte = mode
                ' A mode choice writes 5 to 112 and then the chosen index itself as the data byte
                ' to 36; preamp 1 repeats this with 113 and 37.
                Assert.Equal({I2C(112, 0, 5), I2C(36, 0, mode), I2C(113, 0, 5), I2C(37, 0, mode)}, _
                             Frames(Sub() form.cboModeSelect.SelectedIndex = selected))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ClearStatusEmptiesTheList()
        Using form As frmMain = ShowMain()
            form.ComboBox1.SelectedItem = "Preamplifier_1"
            ' The failed connect leaves one status line, so the clear has something to remove.
            Click(form.btnDeviceConnection)
            Click(form.btnClearStatus)
            Assert.Empty(form.lstStatus.Items)
        End Using
    End Sub

End Class
