''' <summary>
''' Opens the window on a plugged-in default module. It checks the option lists, the starting
''' two-digit values, and that a leftover check.hex is deleted at start.
''' </summary>
Public Class StartTests
    <Fact>
    Sub FormOpensWithOptionListsAndDefaultValuesAndRemovesLeftovers()
        PlugIn(DefaultHex)
        ' Written before OpenForm so that the start finds it as a leftover.
        File.WriteAllText("check.hex", ":00000001FF")
        Using form = OpenForm()
            Assert.True(form.Visible)
            Assert.Equal(Enumerable.Range(1, 20).Cast(Of Object), Find(Of ComboBox)(form, "cboUSBInterval").Items.Cast(Of Object))
            Assert.Equal({1, 2, 3}.Cast(Of Object), Find(Of ComboBox)(form, "cboDefaultMode").Items.Cast(Of Object))
            Assert.Equal({"HEX", "DEC"}, Find(Of ComboBox)(form, "cboHEXorDEC").Items.Cast(Of String))
            Assert.Equal({"No", "Yes"}, Find(Of ComboBox)(form, "cboReturn").Items.Cast(Of String))
            Assert.Equal({"01", "01", "00", "00"}, {"txtUSBInterval", "txtDefaultMode", "txtHEXorDEC", "txtReturn"}.Select(Function(n) Find(Of TextBox)(form, n).Text))
            Assert.False(File.Exists("check.hex"))
        End Using
    End Sub
End Class
