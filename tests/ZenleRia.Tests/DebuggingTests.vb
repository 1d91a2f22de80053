''' <summary>
''' Exercises the debugging buttons in-process: loading default.hex, patching and checksumming text,
''' saving new.hex, running check.exe and reading the model from check.hex. Most tests start from
''' OpenWithDefaultHex, so files the form deletes at start are written after it opens.
''' </summary>
Public Class DebuggingTests
    ' Opens the window with the default module plugged in and default.hex put in the folder after
    ' the start, which deletes a leftover one.
    Shared Function OpenWithDefaultHex() As ZenleRia.frmMain
        PlugIn(DefaultHex)
        Dim form = OpenForm()
        File.WriteAllText("default.hex", DefaultHex)
        Return form
    End Function

    <Fact>
    Sub LoadCurrentMappingsShowsDefaultHex()
        Using form = OpenWithDefaultHex()
            Call New Driver("cmdLoad").RunOn(form)
            Assert.Equal(DefaultHex.TrimEnd(), Find(Of RichTextBox)(form, "rtfDefaultHexFile").Text)
        End Using
    End Sub

    <Fact>
    Sub CheckPutsO4At17898AndShowsTheFortyCharactersFrom17888()
        Using form = OpenWithDefaultHex()
            Call New Driver("cmdLoad", "cmdCheck").RunOn(form)
            Dim preview = Find(Of RichTextBox)(form, "rtfLeft").Text
            ' The expected preview is default.hex with the characters at positions 17898 and 17899
            ' replaced by 04, and its last two characters left off.
            Assert.Equal(DefaultHex.Substring(0, 17897) & "04" & DefaultHex.Substring(17899, DefaultHex.Length - 17901), preview)
            Assert.Equal(preview.Substring(17887, 40), Find(Of TextBox)(form, "txtChecksum").Text)
        End Using
    End Sub

    <Fact>
    Sub ChecksumShowsTheTwosComplementOfTheTwelveBytesTyped()
        Using form = OpenForm()
            ' Bytes 08 00 10 00 and 01 to 08 add up to 60, and 256 − 60 = 196, or C4.
            Find(Of TextBox)(form, "txtChecksum").Text = ":080010000102030405060708C4"
            Call New Driver("cmdChecksum").RunOn(form)
            Assert.Equal("C4", Find(Of Label)(form, "lblChecksum").Text)
        End Using
    End Sub

    <Fact>
    Sub DebugAppliesTheOptionsToTheLoadedTextWithTheChecksumFixed()
        Using form = OpenWithDefaultHex()
            Call New Driver("cmdYes", "cboDefaultMode=1", "cboHEXorDEC=1", "cboUSBInterval=4", "cboReturn=0", "cmdLoad", "cmdDebug").RunOn(form)
            Dim patched = Find(Of RichTextBox)(form, "rtfNewHexFile").Text
            ' Positions are 1-based, hence p − 1. Mode index 1 gives 02, DEC gives 01, interval
            ' index 4 gives 05 and No gives 00.
            Assert.Equal({"02", "01", "05", "00"}, {21178, 21182, 21186, 21190}.Select(Function(p) patched.Substring(p - 1, 2)))
            ' The 43 characters are a colon and 21 bytes: count, two address bytes, type, 16 data
            ' bytes and checksum.
            Assert.Equal(0, ByteSum(patched.Substring(21156, 43)) Mod 256)
            Assert.Equal(DefaultHex.Remove(21156, 43), patched.Remove(21156, 43))
        End Using
    End Sub

    <Fact>
    Sub SaveNewMappingsWritesThePatchedTextToNewHex()
        Using form = OpenWithDefaultHex()
            Call New Driver("cmdLoad", "cmdDebug", "cmdSave").RunOn(form)
            ' The file holds the box's text followed by one line break.
            Assert.Equal(Find(Of RichTextBox)(form, "rtfNewHexFile").Text & Environment.NewLine, File.ReadAllText("new.hex"))
        End Using
    End Sub

    <Fact>
    Sub DecompressWritesAndRunsCheckExeWhichReadsTheModule()
        PlugIn(DefaultHex)
        Using form = OpenForm()
            Call New Driver("cmdRunCheck").RunOn(form)
            Assert.True(File.Exists("check.exe"))
            ' check.exe copies the module's memory to check.hex, so the two texts must match.
            Assert.Equal(ModuleMemory(), File.ReadAllText("check.hex"))
        End Using
    End Sub

    <Fact>
    Sub LoadExportedHexShowsFiveModelAndFiveVersionCharacters()
        Using form = OpenForm()
            File.WriteAllText("check.hex", DefaultHex)
            Call New Driver("cmdLoadExportedHex").RunOn(form)
            Assert.Equal("BBTKT TL2KE", Find(Of TextBox)(form, "txtModelVersion").Text)
        End Using
    End Sub
End Class
