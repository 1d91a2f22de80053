' Stand-in for the module maker's USB flasher programs (check.exe, new.exe, default.exe) and for
' the module itself, which can't be had here. The module is the file module.hex in the current
' folder: no file, no module plugged in. The program chooses its part by the name it was started
' under:
'   check   writes the module's memory to check.hex (only the end record when no module is there);
'   new     flashes new.hex, default flashes default.hex: every record's checksum is checked as
'           the module's loader would, and only then does the text become module.hex.
Module ModuleFlasher

    Const ModuleFile As String = "module.hex"
    Const EndRecord As String = ":00000001FF"

    Function Main() As Integer
        Dim args As String() = Environment.GetCommandLineArgs()
        Dim name As String = args(args.Length - 1)
        name = name.Substring(name.LastIndexOfAny({"/"c, "\"c}) + 1).ToLowerInvariant()
        Select Case name
            Case "check.exe"
                If File.Exists(ModuleFile) Then
                    File.Copy(ModuleFile, "check.hex", True)
                Else
                    File.WriteAllText("check.hex", EndRecord & vbCrLf)
                End If
                Return 0
            Case "new.exe", "default.exe"
                Dim image As String = Path.ChangeExtension(name, ".hex")
                Dim text As String = File.ReadAllText(image)
                For Each record As String In File.ReadAllLines(image)
                    If record.Trim() <> "" AndAlso Not RecordIsValid(record.Trim()) Then
                        Console.Error.WriteLine("Bad record in " & image & ": " & record)
                        Return 1
                    End If
                Next
                File.WriteAllText(ModuleFile, text)
                Return 0
        End Select
        Console.Error.WriteLine("Start this program as check.exe, new.exe or default.exe.")
        Return 2
    End Function

    ' An Intel HEX record: a colon, then byte count, address, type, data and checksum as hex
    ' digit pairs, whose bytes add up to zero modulo 256.
    Function RecordIsValid(record As String) As Boolean
        If Not record.StartsWith(":") OrElse record.Length < 11 OrElse record.Length Mod 2 = 0 Then Return False
        Dim sum As Integer = 0
        For i As Integer = 1 To record.Length - 2 Step 2
            Dim value As Integer
            If Not Integer.TryParse(record.Substring(i, 2), Globalization.NumberStyles.AllowHexSpecifier, Nothing, value) Then Return False
            sum += value
        Next
        Dim count As Integer = Convert.ToInt32(record.Substring(1, 2), 16)
        Return record.Length = 11 + 2 * count AndAlso sum Mod 256 = 0
    End Function

End Module
