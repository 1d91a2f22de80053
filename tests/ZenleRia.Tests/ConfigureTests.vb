''' <summary>
''' Covers the options, update, restore, forced-flash and window-closing paths, checking what ends
''' up in module.hex. Tests that need the program's own start and end use RunProgram in a child
''' process. The others open the form in-process and step it with a Driver. PlugIn comes first in
''' most tests because it also sets the working folder.
''' </summary>
Public Class ConfigureTests
    ' The option record of the shipped firmware: its line, and the places of its data bytes 6, 8, 10, 12.
    Const OptionLine As Integer = 470
    ReadOnly optionBytes As Integer() = {6, 8, 10, 12}

    Shared Function DataByte(record As String, index As Integer) As String
        ' Skips the colon and the eight digits of byte count, address and type, so data byte 6
        ' starts at index 9 + 12 = 21.
        Return record.Substring(9 + 2 * index, 2)
    End Function

    Shared Function Lines(text As String) As String()
        ' Accepts CRLF or LF endings and drops empty entries, so a trailing line break adds no
        ' line to the count.
        Return text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Sub OptionBoxesWriteTheirTwoDigitValues()
        PlugIn(DefaultHex)
        Using form = OpenForm()
            ' Each value is the chosen item as two hex digits: index 2 of 1 to 3 gives 03, index
            ' 11 of 1 to 20 is 12 or 0C, and index 1 of HEX/DEC and No/Yes gives 01.
            Call New Driver("cmdYes", "cboDefaultMode=2", "cboHEXorDEC=1", "cboUSBInterval=11", "cboReturn=1").RunOn(form)
            Assert.Equal({"03", "01", "0C", "01"}, {"txtDefaultMode", "txtHEXorDEC", "txtUSBInterval", "txtReturn"}.Select(Function(n) Find(Of TextBox)(form, n).Text))
        End Using
    End Sub

    ' Started in its own folder, and from a shortcut that starts it in another.
    <Theory>
    <InlineData("")>
    <InlineData("shortcut")>
    Sub UpdateFlashesTheFirmwareWithTheOptionsAndAFixedChecksum(workingFolder As String)
        ' With "shortcut", the module and the working folder are a subfolder, and RunProgram
        ' starts the child there.
        PlugIn(DefaultHex, workingFolder)
        RunProgram("cmdYes", "cboDefaultMode=2", "cboHEXorDEC=1", "cboUSBInterval=11", "cboReturn=1", "cmdUpdateModule")
        Dim flashed = Lines(ModuleMemory()), shipped = Lines(DefaultHex)
        Assert.Equal(shipped.Length, flashed.Length)
        For i = 0 To shipped.Length - 1
            If i <> OptionLine Then Assert.Equal(shipped(i), flashed(i))
        Next
        Dim record = flashed(OptionLine)
        Assert.Equal({"03", "01", "0C", "01"}, optionBytes.Select(Function(b) DataByte(record, b)))
        Assert.Equal(0, ByteSum(record) Mod 256)
        ' The temporary flasher and images must be gone once the update ends.
        Assert.Empty({"new.exe", "new.hex", "default.hex"}.Where(AddressOf File.Exists))
    End Sub

    <Fact>
    Sub RestoreFlashesTheDefaultFirmwareOnAnUpdatedModule()
        PlugIn(DefaultHex.Replace(":101D6300FFFFFFFFFFFF01FF00FF01FF00FFFFFF7A", ":101D6300FFFFFFFFFFFF03FF01FF12FF01FFFFFF65"))
        RunProgram("cmdYes", "cmdFlashDefault")
        Assert.Equal(DefaultHex, ModuleMemory())
        Assert.Empty({"default.exe", "default.hex"}.Where(AddressOf File.Exists))
    End Sub

    <Fact>
    Sub CtrlFYesEnablesRestoreWithoutTheCheckAndCancelDisablesIt()
        PlugIn(Nothing)
        Using form = OpenForm()
            Dim restore = Find(Of Button)(form, "cmdFlashDefault")
            Dim driver As New Driver("#Yes", "^F")
            driver.RunOn(form)
            Assert.Equal({"Forced Flash Mode"}, driver.Captions)
            Assert.True(restore.Enabled)
            Call New Driver("#Cancel", "^F").RunOn(form)
            Assert.False(restore.Enabled)
        End Using
    End Sub

    <Fact>
    Sub CtrlFNoEndsTheProgram()
        Assert.Equal("Forced Flash Mode", RunProgram("#No", "^F").Trim())
    End Sub

    <Theory>
    <InlineData("cmdNo")>
    <InlineData("cmdDontKnow")>
    Sub NoAndDontKnowShowTheirMessageAndEnd(button As String)
        Assert.Equal("Configuration Status", RunProgram(button).Trim())
    End Sub

    <Fact>
    Sub ClosingTheWindowDeletesTheTemporaryFiles()
        Dim temporary = {"check.exe", "check.hex", "new.exe", "new.hex", "default.exe", "default.hex"}
        Using form = OpenForm()
            For Each name In temporary
                File.WriteAllText(name, "")
            Next
            form.Close()
        End Using
        Assert.Empty(temporary.Where(AddressOf File.Exists))
    End Sub
End Class
