''' <summary>Jobs 1 to 9: frmMain driven through its controls' own events.</summary>
Public Class FormTests

    <Fact>
    Public Sub StartShowsTitleAndConfiguredPreamps()
        Using form As frmMain = ShowMain()
            Assert.Equal("Preamplifier Control", form.Text)
            Assert.Equal("Preamplifier_0", form.ComboBox1.SelectedItem)
            Assert.True(form.grpPA0.Enabled)
            Assert.True(form.grpPA1.Enabled)
            Assert.False(form.grpPA2.Enabled)
            Assert.False(form.grpPA3.Enabled)
            For Each gain As dragonHSB.dragonHSB In {form.hsbPA0Gain, form.hsbPA1Gain}
                Assert.Equal({1.0, 5.0, 0.1, 0.5, 1.0}, {gain.Minimum, gain.Maximum, gain.SmallChange, gain.LargeChange, gain.Value})
            Next
            For Each offset As dragonHSB.dragonHSB In {form.hsbPA0Offset, form.hsbPA1Offset}
                Assert.Equal({-2.5, 2.5, 0.1, 0.5, 0.0}, {offset.Minimum, offset.Maximum, offset.SmallChange, offset.LargeChange, offset.Value})
            Next
            Assert.Equal({"1.000", "0.000", "1.000", "0.000"}, {form.txtPA0Gain.Text, form.txtPA0Offset.Text, form.txtPA1Gain.Text, form.txtPA1Offset.Text})
        End Using
    End Sub

End Class
