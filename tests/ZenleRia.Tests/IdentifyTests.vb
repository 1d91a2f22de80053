''' <summary>
''' Checks what answering Yes to the identity question does for a confirmed module, for two modules
''' the program cannot confirm, and for no module. Each case looks at the status label's text and
''' colour, the message box caption, and which buttons end up enabled.
''' </summary>
Public Class IdentifyTests
    <Fact>
    Sub YesWithTheDefaultModuleConfirmsItAndEnablesTheOptions()
        PlugIn(DefaultHex)
        Using form = OpenForm()
            Dim driver As New Driver("cmdYes")
            driver.RunOn(form)
            Dim status = Find(Of Label)(form, "lblCheckingStatus")
            Assert.Equal("BBTKTTL2KEYS 001", status.Text)
            Assert.Equal(Drawing.Color.Green, status.ForeColor)
            Assert.Equal({"Configuration Status: TTL 2 KEYS module confirmed"}, driver.Captions)
            For Each name In {"cboUSBInterval", "cboDefaultMode", "cboHEXorDEC", "cboReturn", "cmdUpdateModule", "cmdFlashDefault"}
                Assert.True(Find(Of Control)(form, name).Enabled, name)
            Next
            ' Confirming leaves neither check.exe nor check.hex behind.
            Assert.False(File.Exists("check.exe"))
            Assert.False(File.Exists("check.hex"))
        End Using
    End Sub

    ' Another model's identifier, memory with no *** marker, and no module at all.
    <Theory>
    <InlineData("4242544B54544C324B455953", "4242544B4F544845524D4F44", "BBTKOTHERMOD 001", False)>
    <InlineData("2A2A2A", "FFFFFF", "Model mismatch!", True)>
    <InlineData(Nothing, Nothing, "Cannot check model or existing firmware version.", True)>
    Sub YesWithAModuleItCannotConfirmKeepsUpdateDisabled(found As String, replacement As String, status As String, askAgain As Boolean)
        ' Nothing unplugs the module; otherwise one hex run of the default firmware is swapped for
        ' another.
        PlugIn(If(found Is Nothing, Nothing, DefaultHex.Replace(found, replacement)))
        Using form = OpenForm()
            Dim driver As New Driver("cmdYes")
            driver.RunOn(form)
            Assert.Equal(status, Find(Of Label)(form, "lblCheckingStatus").Text)
            Assert.Equal(Drawing.Color.Red, Find(Of Label)(form, "lblCheckingStatus").ForeColor)
            Assert.Equal({"Model and Firmware Check"}, driver.Captions)
            ' Only the other-model case disables Yes; the others leave it enabled so the check can
            ' be asked again.
            Assert.Equal(askAgain, Find(Of Button)(form, "cmdYes").Enabled)
            Assert.False(Find(Of Button)(form, "cmdUpdateModule").Enabled)
        End Using
    End Sub
End Class
