<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>

''' <summary>
''' The program's folder, where the tests plug in the module (module.hex), open the window and run
''' the program; and the shipped default firmware, copied beside the tests as shipped/default.hex.
''' </summary>
Module Harness
    Public ReadOnly Folder As String = Application.StartupPath
    Public ReadOnly DefaultHex As String = File.ReadAllText(Path.Combine(Folder, "shipped", "default.hex"))

    ' Plugs in a module whose memory is the text given; Nothing unplugs it. The module sits in the
    ' working folder: the program's own, or another under it when one is named.
    Sub PlugIn(memory As String, Optional workingFolder As String = "")
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Folder, workingFolder)).FullName
        If memory Is Nothing Then File.Delete("module.hex") Else File.WriteAllText("module.hex", memory)
    End Sub

    Function ModuleMemory() As String
        Return File.ReadAllText("module.hex")
    End Function

    ' Opens the main window as the program makes it, in the program's folder.
    Function OpenForm() As ZenleRia.frmMain
        Environment.CurrentDirectory = Folder
        Dim form As New ZenleRia.frmMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' The sum of a record's bytes after its colon, checksum included: zero modulo 256 when it is right.
    Function ByteSum(record As String) As Integer
        Return Enumerable.Range(0, record.Length \ 2).Sum(Function(k) Convert.ToInt32(record.Substring(1 + 2 * k, 2), 16))
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ' Runs the program from its own start in the working folder, in a child process driven by the
    ' steps, which must end it; gives the captions of the message boxes it showed.
    Function RunProgram(ParamArray steps As String()) As String
        Dim info As New ProcessStartInfo("mono", """" & GetType(Harness).Assembly.Location & """ --drive " & String.Join(" ", steps)) With {
            .WorkingDirectory = Environment.CurrentDirectory, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(info)
            Dim captions = child.StandardOutput.ReadToEndAsync()
            Dim ended As Boolean = child.WaitForExit(60000)
            If Not ended Then child.Kill()
            Assert.True(ended, "the program did not end")
            Assert.Equal(0, child.ExitCode)
            Return captions.Result
        End Using
    End Function
End Module
