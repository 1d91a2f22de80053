' Runs embedded helper programs to read a device's exported hex records, decodes a model and
' version string from them, and then writes a patched copy of a bundled hex text for another
' helper to flash. The patch path is strictly ordered: LoadDefaultHexFile fills strDefaultHexFile,
' then each InjectKeyStroke3 call and the Checksum3_40 call reads strDefaultHexFile, splices in
' two characters at a fixed character offset, and writes the result back into strDefaultHexFile
' and strNewHexFile, and SaveNewFile finally writes strNewHexFile. The combo-box handlers turn the
' user's choices into two-character hex text in hidden text boxes, which the injection calls read.
' Helper executables and hex files are written to the startup folder before each run and deleted
' at form load, at closing and after a successful run.
Imports System.IO

Public Class frmMain
    'Form level declerations
    Dim strDefaultHexFile As String
    ''' <summary>
    ''' Result of the cmdCheck_Click preview only. The patch path never reads it.
    ''' </summary>
    Dim strNewButton1Hex As String
    ''' <summary>
    ''' Data characters of every check.hex record joined into one string. Each record gives up its
    ''' first nine characters and its last two before being appended.
    ''' </summary>
    Dim strCheckHexFile As String
    ''' <summary>
    ''' Two-character codes for key names. Index i here pairs with index i in strKeyStrokes, and
    ''' frmMain_Load fills indexes 1 to 109 only.
    ''' </summary>
    Dim strUSBKeyCodes(125) As String
    ''' <summary>
    ''' Display names that match strUSBKeyCodes by index. Codes in that table repeat, so a name
    ''' cannot be found from a code alone.
    ''' </summary>
    Dim strKeyStrokes(125) As String
    ''' <summary>
    ''' Built one character per hex pair from the identifier that follows the marker in
    ''' strCheckHexFile. cmdYes_Click compares it with the expected model text.
    ''' </summary>
    Dim strDeviceModel As String
    ''' <summary>
    ''' Characters that follow the model characters in the same identifier. They are only displayed
    ''' and are never compared.
    ''' </summary>
    Dim strDeviceVersion As String
    ''' <summary>
    ''' Latest spliced text, written by InjectKeyStroke3 and the Checksum3_ helpers. SaveNewFile
    ''' writes whatever it holds when it is called.
    ''' </summary>
    Dim strNewHexFile As String
    ''' <summary>
    ''' Receives the return value of each Shell call. The calls pass Wait True with timeout -1, so
    ''' they block until the started program exits.
    ''' </summary>
    Dim procID As Long

    'Wait for an interval while keeping the form responsive
    Sub Wait(ByVal interval As Integer)
        ' Spins on the stopwatch and pumps the message queue, so clicks and paints are handled
        ' during the pause. Callers disable their buttons beforehand so that a click during the
        ' wait cannot start a second run. An interval of zero or less returns at once.
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub

    'Open the default hex file

    Private Sub LoadDefaultHexFile()
        ' Rebuilds the text with CRLF after every line, whatever endings default.hex uses, so the
        ' fixed offsets elsewhere count each line as its length plus two. default.hex is opened
        ' in the startup folder, where cmdFlash_Click writes it.
        Dim objHexFile As New StreamReader(Path.Combine(Application.StartupPath, "default.hex"))

        Dim inputRec As String

        strDefaultHexFile = ""

        ' The first line is added outside the loop, so the loop body always appends the next
        ' ReadLine result, including the final Nothing.
        inputRec = objHexFile.ReadLine
        strDefaultHexFile = inputRec + vbCrLf

        ' With lines A and B the text grows to "A CRLF", then "A CRLF B CRLF", and then gains one
        ' more CRLF when ReadLine returns Nothing at the end of the file.
        Do While inputRec IsNot Nothing
            'Process the record
            inputRec = objHexFile.ReadLine
            strDefaultHexFile = strDefaultHexFile + inputRec + vbCrLf
        Loop
        objHexFile.Close()
        objHexFile.Dispose()

        ' Removes the CRLF added for that trailing Nothing. The text now ends with exactly one
        ' CRLF, and the fixed offsets used later assume this layout.
        strDefaultHexFile = Mid(strDefaultHexFile, 1, Len(strDefaultHexFile) - 2)
        ' Only the view drops the final CRLF as well. strDefaultHexFile keeps it.
        rtfDefaultHexFile.Text = Mid(strDefaultHexFile, 1, Len(strDefaultHexFile) - 2)

    End Sub
    'Save changes to the file
    Private Sub SaveNewFile()
        'Open the file
        Dim fsFile As New FileStream("new.hex", FileMode.Create, FileAccess.Write)
        ' new.hex is a relative name, so it is created in the process's current directory.
        ' FileMode.Create empties any existing file. WriteLine adds a CRLF after text that already
        ' ends in one, so the file ends with a blank line.
        Dim strFile As New StreamWriter(fsFile)
        'Write the new hex file contents
        strFile.WriteLine(strNewHexFile)
        ' Closing the writer flushes the buffered text before the stream is closed.
        strFile.Close()
        fsFile.Close()
    End Sub

    Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
        'Load the default settings hex file
        Call LoadDefaultHexFile()
    End Sub

    ''' <summary>
    ''' Preview only. Puts "04" in place of the digits at positions 17898 and 17899 and shows the 40
    ''' characters from 17888. strDefaultHexFile is not changed, and LoadDefaultHexFile must run
    ''' first.
    ''' </summary>
    Private Sub cmdCheck_Click(sender As Object, e As EventArgs) Handles cmdCheck.Click
        ' Keeps characters 1 to 17897, so the "04" appended next lands at positions 17898 and
        ' 17899.
        strNewButton1Hex = Mid(strDefaultHexFile, 1, 17897)
        strNewButton1Hex += "04"

        ' Resumes at 17900 and takes Len minus 17901 characters, which ends at Len minus 2. For a
        ' 20000-character text this takes 2099 characters (17900 to 19998), so the preview drops
        ' the final CRLF and is 19998 characters long.
        strNewButton1Hex = strNewButton1Hex + Mid(strDefaultHexFile, 17897 + 3, Len(strDefaultHexFile) - (17897 + 1) - 3)


        rtfLeft.Text = strNewButton1Hex
        ' The 40-character window from 17888 holds the replaced pair at window positions 11 and
        ' 12. This box is also the input to cmdChecksum_Click.
        txtChecksum.Text = Mid(strNewButton1Hex, 17888, 40)
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Call SaveNewFile()
    End Sub

    ''' <summary>
    ''' Computes a one-byte checksum over twelve hex pairs typed or placed in txtChecksum and shows
    ''' it without writing anything back.
    ''' </summary>
    Private Sub cmdChecksum_Click(sender As Object, e As EventArgs) Handles cmdChecksum.Click
        Dim lngStopVal As Integer
        Dim strChecksumNumbers(20) As Object
        Dim lngStartRemovingNumbers As Integer
        Dim lngChecksum As Long
        Dim strChecksumHex As String

        ' The counter starts at 1 and lngStopVal doubles it, so pairs are read at positions 2, 4,
        ' … 24. The sum therefore covers characters 2 to 25 and skips character 1.
        lngStartRemovingNumbers = 1
        For x = 1 To 12
            lngStopVal = lngStartRemovingNumbers * 2
            strChecksumNumbers(x) = Mid(txtChecksum.Text, lngStopVal, 2)
            ' Val of "&H" plus a missing or non-hex pair gives 0, so a short box text adds nothing
            ' for the absent pairs.
            lngChecksum += Val("&H" & strChecksumNumbers(x))
            lngStartRemovingNumbers += 1
        Next

        strChecksumHex = Hex(lngChecksum)
        ' Two's-complement low byte of the sum. For a sum of 0x1A3 (419), 256 − 419 = −163, and
        ' −163 And 0xFF = 0x5D; then 0x1A3 + 0x5D = 0x200, whose low byte is 0.
        lngChecksum = (Val("&H100") - Val("&H" & strChecksumHex)) And &HFF
        ' Unlike the Checksum3_ helpers, this one does not pad to two digits, so a value below
        ' 0x10 shows as one digit.
        strChecksumHex = Hex(lngChecksum)
        lblChecksum.Text = strChecksumHex


    End Sub
    'Inject new HEX into format
    Public Sub InjectKeyStroke3(ByVal lngKeyStrokeOffset As Long, strKeyStrokeHex As String)
        ' Replaces the two characters at positions lngKeyStrokeOffset + 1 and + 2 (1-based) with
        ' strKeyStrokeHex and stores the result back in strDefaultHexFile, so successive calls
        ' accumulate. For example, offset 21177 keeps characters 1 to 21177, inserts the value,
        ' and resumes at 21180. Offsets count characters of the text as loaded, with two for each
        ' CRLF.
        Dim strFirstPartOfFile As String
        ' The caller must pass exactly two characters. Any other length shifts everything after
        ' the splice, and every later fixed offset, including the checksum window, would then
        ' point at different characters.
        Dim strLastPartOfFile As String

        ' Mid is 1-based, so a count of lngKeyStrokeOffset keeps the characters before the two
        ' being replaced.
        strFirstPartOfFile = Mid(strDefaultHexFile, 1, lngKeyStrokeOffset)
        rtfLeft.Text = strFirstPartOfFile

        ' The count Len − offset − 2, taken from offset + 3, ends exactly at the last character.
        ' The tail therefore keeps the trailing CRLF. For a length of 30000 and offset 21177, it
        ' takes 8821 characters from 21180 to 30000.
        strLastPartOfFile = Mid(strDefaultHexFile, lngKeyStrokeOffset + 3, Len(strDefaultHexFile) - Len(strFirstPartOfFile) - 2)
        rtfRight.Text = strLastPartOfFile

        strNewHexFile = strFirstPartOfFile & strKeyStrokeHex & strLastPartOfFile
        ' Overwrites the partial view set just above, so the box ends up showing the whole patched
        ' text.
        rtfLeft.Text = strNewHexFile
        ' Writing back to strDefaultHexFile is what lets the next injection and the checksum see
        ' this change.
        strDefaultHexFile = strNewHexFile
    End Sub

    'Get checksum for line 3
    Public Sub Checksum3_38(lngChecksumStart As Long, lngChecksumEnd As Long)
        ' Sums the 19 hex pairs in a 38-character window that starts after lngChecksumStart
        ' characters. It then puts the two-digit two's-complement byte in the two characters right
        ' after the window and stores the result in strDefaultHexFile.
        Dim strChecksumString As String
        Dim lngChecksum As Long
        Dim lngAmendedChecksum As Long
        Dim strChecksumHex As String
        Dim strLeft As String
        Dim strRight As String

        ' The inner Mid cuts the text to lngChecksumEnd − 2 characters, so the window cannot run
        ' past that point. With end = start + 38 + 2, the window is exactly characters start + 1
        ' to start + 38.
        strChecksumString = Mid(Mid(strDefaultHexFile, 1, lngChecksumEnd - 2), lngChecksumStart + 1, 38)
        txtChecksum.Text = strChecksumString
        ' Adding 19 bytes of at most 0xFF each gives at most 4845. The And 0xFF below keeps only
        ' the low byte.
        lngChecksum = &H0 + _
                Val("&H" & Mid(strChecksumString, 1, 2)) + _
                Val("&H" & Mid(strChecksumString, 3, 2)) + _
                Val("&H" & Mid(strChecksumString, 5, 2)) + _
                Val("&H" & Mid(strChecksumString, 7, 2)) + _
                Val("&H" & Mid(strChecksumString, 9, 2)) + _
                Val("&H" & Mid(strChecksumString, 11, 2)) + _
                Val("&H" & Mid(strChecksumString, 13, 2)) + _
                Val("&H" & Mid(strChecksumString, 15, 2)) + _
                Val("&H" & Mid(strChecksumString, 17, 2)) + _
                Val("&H" & Mid(strChecksumString, 19, 2)) + _
                Val("&H" & Mid(strChecksumString, 21, 2)) + _
                Val("&H" & Mid(strChecksumString, 23, 2)) + _
                Val("&H" & Mid(strChecksumString, 25, 2)) + _
                Val("&H" & Mid(strChecksumString, 27, 2)) + _
                Val("&H" & Mid(strChecksumString, 29, 2)) + _
                Val("&H" & Mid(strChecksumString, 31, 2)) + _
                Val("&H" & Mid(strChecksumString, 33, 2)) + _
                Val("&H" & Mid(strChecksumString, 35, 2)) + _
                Val("&H" & Mid(strChecksumString, 37, 2))


        ' Hex and the Val("&H" …) that follows turn the sum into a string and back to the same
        ' number, so the subtraction works on the plain sum.
        strChecksumHex = Hex(lngChecksum)
        ' For a sum of 0x4C3 (1219), 256 − 1219 = −963, and −963 And 0xFF = 0x3D; then 0x4C3 +
        ' 0x3D = 0x500, whose low byte is 0.
        lngAmendedChecksum = (Val("&H100") - Val("&H" & strChecksumHex)) And &HFF
        strChecksumHex = Hex(lngAmendedChecksum)

        ' Hex gives one digit below 0x10, for example "A" for 10. The padding to "0A" keeps the
        ' splice at exactly two characters.
        If strChecksumHex.Length = 1 Then
            strChecksumHex = "0" + strChecksumHex
        End If

        lblChecksum.Text = strChecksumHex
        ' The left part runs to the end of the summed window, so the checksum goes at start + 39
        ' and start + 40.
        strLeft = Mid(strDefaultHexFile, 1, lngChecksumStart + 38)
        rtfLeft.Text = strLeft
        ' The right part starts at start + 41, skipping the two old checksum characters. Its count
        ' ends at the last character, so the trailing CRLF is kept.
        strRight = Mid(strDefaultHexFile, lngChecksumStart + 41, Len(strDefaultHexFile) - Len(strLeft) - 2)
        rtfRight.Text = strRight
        strNewHexFile = strLeft & strChecksumHex & strRight
        rtfNewHexFile.Text = strNewHexFile
        ' The checksum replaces only those two characters, so the text keeps its length and any
        ' later offsets stay valid.
        strDefaultHexFile = strNewHexFile

    End Sub

    'Get checksum for line 3
    Public Sub Checksum3_16(lngChecksumStart As Long, lngChecksumEnd As Long)
        ' Same steps as Checksum3_38 over a 16-character window of 8 pairs. The checksum digits go
        ' at start + 17 and start + 18, and the inner cut uses lngChecksumEnd − 2 as in the other
        ' variants.
        Dim strChecksumString As String
        Dim lngChecksum As Long
        Dim lngAmendedChecksum As Long
        Dim strChecksumHex As String
        Dim strLeft As String
        Dim strRight As String

        ' The window lies within the first lngChecksumEnd − 2 characters, so lngChecksumEnd should
        ' point at the second checksum character, that is start + 18.
        strChecksumString = Mid(Mid(strDefaultHexFile, 1, lngChecksumEnd - 2), lngChecksumStart + 1, 16)
        txtChecksum.Text = strChecksumString
        lngChecksum = &H0 + _
                Val("&H" & Mid(strChecksumString, 1, 2)) + _
                Val("&H" & Mid(strChecksumString, 3, 2)) + _
                Val("&H" & Mid(strChecksumString, 5, 2)) + _
                Val("&H" & Mid(strChecksumString, 7, 2)) + _
                Val("&H" & Mid(strChecksumString, 9, 2)) + _
                Val("&H" & Mid(strChecksumString, 11, 2)) + _
                Val("&H" & Mid(strChecksumString, 13, 2)) + _
                Val("&H" & Mid(strChecksumString, 15, 2))

        strChecksumHex = Hex(lngChecksum)
        lngAmendedChecksum = (Val("&H100") - Val("&H" & strChecksumHex)) And &HFF
        strChecksumHex = Hex(lngAmendedChecksum)

        If strChecksumHex.Length = 1 Then
            strChecksumHex = "0" + strChecksumHex
        End If

        lblChecksum.Text = strChecksumHex
        ' The left part ends with the window, and the right part resumes at start + 19, after the
        ' two replaced characters.
        strLeft = Mid(strDefaultHexFile, 1, lngChecksumStart + 16)
        rtfLeft.Text = strLeft
        strRight = Mid(strDefaultHexFile, lngChecksumStart + 19, Len(strDefaultHexFile) - Len(strLeft) - 2)
        rtfRight.Text = strRight
        strNewHexFile = strLeft & strChecksumHex & strRight
        rtfNewHexFile.Text = strNewHexFile
        strDefaultHexFile = strNewHexFile
    End Sub

    'Get checksum for line 3
    Public Sub Checksum3_36(lngChecksumStart As Long, lngChecksumEnd As Long)
        ' Same steps over a 36-character window of 18 pairs. The checksum is written at start + 37
        ' and start + 38.
        Dim strChecksumString As String
        Dim lngChecksum As Long
        Dim lngAmendedChecksum As Long
        Dim strChecksumHex As String
        Dim strLeft As String
        Dim strRight As String

        ' With 18 pairs the sum is at most 4590, and only its low byte is kept below.
        strChecksumString = Mid(Mid(strDefaultHexFile, 1, lngChecksumEnd - 2), lngChecksumStart + 1, 36)
        txtChecksum.Text = strChecksumString
        lngChecksum = &H0 + _
                Val("&H" & Mid(strChecksumString, 1, 2)) + _
                Val("&H" & Mid(strChecksumString, 3, 2)) + _
                Val("&H" & Mid(strChecksumString, 5, 2)) + _
                Val("&H" & Mid(strChecksumString, 7, 2)) + _
                Val("&H" & Mid(strChecksumString, 9, 2)) + _
                Val("&H" & Mid(strChecksumString, 11, 2)) + _
                Val("&H" & Mid(strChecksumString, 13, 2)) + _
                Val("&H" & Mid(strChecksumString, 15, 2)) + _
                Val("&H" & Mid(strChecksumString, 17, 2)) + _
                Val("&H" & Mid(strChecksumString, 19, 2)) + _
                Val("&H" & Mid(strChecksumString, 21, 2)) + _
                Val("&H" & Mid(strChecksumString, 23, 2)) + _
                Val("&H" & Mid(strChecksumString, 25, 2)) + _
                Val("&H" & Mid(strChecksumString, 27, 2)) + _
                Val("&H" & Mid(strChecksumString, 29, 2)) + _
                Val("&H" & Mid(strChecksumString, 31, 2)) + _
                Val("&H" & Mid(strChecksumString, 33, 2)) + _
                Val("&H" & Mid(strChecksumString, 35, 2))

        strChecksumHex = Hex(lngChecksum)
        lngAmendedChecksum = (Val("&H100") - Val("&H" & strChecksumHex)) And &HFF
        strChecksumHex = Hex(lngAmendedChecksum)

        If strChecksumHex.Length = 1 Then
            strChecksumHex = "0" + strChecksumHex
        End If

        lblChecksum.Text = strChecksumHex
        ' The left part ends at start + 36, and the right part resumes at start + 39.
        strLeft = Mid(strDefaultHexFile, 1, lngChecksumStart + 36)
        rtfLeft.Text = strLeft
        strRight = Mid(strDefaultHexFile, lngChecksumStart + 39, Len(strDefaultHexFile) - Len(strLeft) - 2)
        rtfRight.Text = strRight
        strNewHexFile = strLeft & strChecksumHex & strRight
        rtfNewHexFile.Text = strNewHexFile
        strDefaultHexFile = strNewHexFile
    End Sub

    'Get checksum for line 3
    Public Sub Checksum3_40(lngChecksumStart As Long, lngChecksumEnd As Long)
        ' 40-character, 20-pair variant, the only one the flash path calls. The sum is at most
        ' 5100, and the two checksum characters land at start + 41 and start + 42.
        Dim strChecksumString As String
        Dim lngChecksum As Long
        Dim lngAmendedChecksum As Long
        Dim strChecksumHex As String
        Dim strLeft As String
        Dim strRight As String

        ' For the call (21157, 21199), the inner cut keeps 21197 characters and the window is
        ' 21158 to 21197. The checksum then fills 21198 and 21199, so lngChecksumEnd names its
        ' last character.
        strChecksumString = Mid(Mid(strDefaultHexFile, 1, lngChecksumEnd - 2), lngChecksumStart + 1, 40)
        txtChecksum.Text = strChecksumString
        lngChecksum = &H0 + _
                Val("&H" & Mid(strChecksumString, 1, 2)) + _
                Val("&H" & Mid(strChecksumString, 3, 2)) + _
                Val("&H" & Mid(strChecksumString, 5, 2)) + _
                Val("&H" & Mid(strChecksumString, 7, 2)) + _
                Val("&H" & Mid(strChecksumString, 9, 2)) + _
                Val("&H" & Mid(strChecksumString, 11, 2)) + _
                Val("&H" & Mid(strChecksumString, 13, 2)) + _
                Val("&H" & Mid(strChecksumString, 15, 2)) + _
                Val("&H" & Mid(strChecksumString, 17, 2)) + _
                Val("&H" & Mid(strChecksumString, 19, 2)) + _
                Val("&H" & Mid(strChecksumString, 21, 2)) + _
                Val("&H" & Mid(strChecksumString, 23, 2)) + _
                Val("&H" & Mid(strChecksumString, 25, 2)) + _
                Val("&H" & Mid(strChecksumString, 27, 2)) + _
                Val("&H" & Mid(strChecksumString, 29, 2)) + _
                Val("&H" & Mid(strChecksumString, 31, 2)) + _
                Val("&H" & Mid(strChecksumString, 33, 2)) + _
                Val("&H" & Mid(strChecksumString, 35, 2)) + _
                Val("&H" & Mid(strChecksumString, 37, 2)) + _
                Val("&H" & Mid(strChecksumString, 39, 2))

        strChecksumHex = Hex(lngChecksum)
        lngAmendedChecksum = (Val("&H100") - Val("&H" & strChecksumHex)) And &HFF
        strChecksumHex = Hex(lngAmendedChecksum)

        If strChecksumHex.Length = 1 Then
            strChecksumHex = "0" + strChecksumHex
        End If

        lblChecksum.Text = strChecksumHex
        ' The left part ends at start + 40, for example character 21197 in the flash path.
        strLeft = Mid(strDefaultHexFile, 1, lngChecksumStart + 40)
        rtfLeft.Text = strLeft
        ' The right part resumes at start + 43, for example character 21200, just past the
        ' replaced pair.
        strRight = Mid(strDefaultHexFile, lngChecksumStart + 43, Len(strDefaultHexFile) - Len(strLeft) - 2)
        rtfRight.Text = strRight
        strNewHexFile = strLeft & strChecksumHex & strRight
        rtfNewHexFile.Text = strNewHexFile
        ' Later calls build on the patched text, because every helper reads strDefaultHexFile.
        strDefaultHexFile = strNewHexFile
    End Sub

    Private Sub cmdDebug_Click(sender As Object, e As EventArgs) Handles cmdDebug.Click
        'Apply the chosen options to the loaded text, as cmdFlash_Click does, without flashing
        Call InjectKeyStroke3(21177, txtDefaultMode.Text)
        ' Each call reads the text the previous call stored, and the values must stay two
        ' characters so that the next offset still lines up.
        Call InjectKeyStroke3(21181, txtHEXorDEC.Text)
        Call InjectKeyStroke3(21185, txtUSBInterval.Text)
        Call InjectKeyStroke3(21189, txtReturn.Text)
        ' Must come after the injections: the four pairs at 21178 to 21191 lie inside the summed
        ' window 21158 to 21197, so running it earlier would leave a checksum that does not match
        ' the new bytes.
        Call Checksum3_40(21157, 21199)
    End Sub

    ''' <summary>
    ''' Deletes every temporary file by its bare name, which resolves against the current directory.
    ''' Each Kill has its own Try so that a missing or locked file does not stop the others.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Kill("check.exe")
        Catch
        End Try
        Try
            Kill("check.hex")
        Catch
        End Try
        Try
            Kill("new.exe")
        Catch
        End Try
        Try
            Kill("new.hex")
        Catch
        End Try
        Try
            Kill("default.exe")
        Catch
        End Try
        Try
            Kill("default.hex")
        Catch
        End Try
        ' Lets pending messages run before the form finishes closing.
        Application.DoEvents()
    End Sub

    'Show buttons for advanced options
    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in frmMain_Load, routes keys to the form before the focused control, so
        ' Ctrl+F works wherever the focus is.
        Dim result As Integer
        If e.Control = True And e.KeyCode = Keys.F Then
            ' MessageBox.Show returns a DialogResult, which is stored in an Integer and compared
            ' with the enum values below.
            result = MessageBox.Show("Do you wish to force flash your response device to the latest available firmware? To do this unplug and then replug your TTL 2 KEYS module whilst holding down the button." & vbCrLf & vbCrLf & "Note: You are soley responsible for identifying your device and selecting the correct firmware." & vbCrLf & vbCrLf & "Fabrikam Instruments cannot be held responsible for any subsequent damage or loss of functionality." & vbCrLf & vbCrLf & "Do you wish to proceed?", "Forced Flash Mode", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            Application.DoEvents()
            ' Yes unlocks the default flash button even if the model check has not passed.
            If result = DialogResult.Yes Then
                cmdFlashDefault.Enabled = True
            End If
            ' Cancel locks that button again, even if a passed model check had enabled it.
            If result = DialogResult.Cancel Then
                cmdFlashDefault.Enabled = False
            End If
            ' No ends the whole application at once instead of just closing the dialog.
            If result = DialogResult.No Then
                End
            End If
        End If
    End Sub

    'Form load
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Clears leftover temporary files, fills the key table, fills the option lists and sets
        ' the starting two-character option values.
        Dim lngCount As Integer

        ' Without this the form's KeyDown would not see Ctrl+F while a child control has the
        ' focus.
        KeyPreview = True 'For catching control key

        ' Clears files left by an earlier session, including one ended by End, so the OpenOrCreate
        ' writes later start from missing files.
        Try
            Kill("check.exe")
        Catch
        End Try
        Try
            Kill("check.hex")
        Catch
        End Try
        Try
            Kill("new.exe")
        Catch
        End Try
        Try
            Kill("new.hex")
        Catch
        End Try
        Try
            Kill("default.exe")
        Catch
        End Try
        Try
            Kill("default.hex")
        Catch
        End Try

        ' Indexes 1 to 3 repeat the code that index 44 uses, so the same code appears four times
        ' with two different names.
        strUSBKeyCodes(1) = "2C" : strKeyStrokes(1) = " "
        strUSBKeyCodes(2) = "2C" : strKeyStrokes(2) = " "
        strUSBKeyCodes(3) = "2C" : strKeyStrokes(3) = " "
        strUSBKeyCodes(4) = "04" : strKeyStrokes(4) = "a"
        strUSBKeyCodes(5) = "05" : strKeyStrokes(5) = "b"
        strUSBKeyCodes(6) = "06" : strKeyStrokes(6) = "c"
        strUSBKeyCodes(7) = "07" : strKeyStrokes(7) = "d"
        strUSBKeyCodes(8) = "08" : strKeyStrokes(8) = "e"
        strUSBKeyCodes(9) = "09" : strKeyStrokes(9) = "f"
        strUSBKeyCodes(10) = "0A" : strKeyStrokes(10) = "g"
        strUSBKeyCodes(11) = "0B" : strKeyStrokes(11) = "h"
        strUSBKeyCodes(12) = "0C" : strKeyStrokes(12) = "i"
        strUSBKeyCodes(13) = "0D" : strKeyStrokes(13) = "j"
        strUSBKeyCodes(14) = "0E" : strKeyStrokes(14) = "k"
        strUSBKeyCodes(15) = "0F" : strKeyStrokes(15) = "l"
        strUSBKeyCodes(16) = "10" : strKeyStrokes(16) = "m"
        strUSBKeyCodes(17) = "11" : strKeyStrokes(17) = "n"
        strUSBKeyCodes(18) = "12" : strKeyStrokes(18) = "o"
        strUSBKeyCodes(19) = "13" : strKeyStrokes(19) = "p"
        strUSBKeyCodes(20) = "14" : strKeyStrokes(20) = "q"
        strUSBKeyCodes(21) = "15" : strKeyStrokes(21) = "r"
        strUSBKeyCodes(22) = "16" : strKeyStrokes(22) = "s"
        strUSBKeyCodes(23) = "17" : strKeyStrokes(23) = "t"
        strUSBKeyCodes(24) = "18" : strKeyStrokes(24) = "u"
        strUSBKeyCodes(25) = "19" : strKeyStrokes(25) = "v"
        strUSBKeyCodes(26) = "1A" : strKeyStrokes(26) = "w"
        strUSBKeyCodes(27) = "1B" : strKeyStrokes(27) = "x"
        strUSBKeyCodes(28) = "1C" : strKeyStrokes(28) = "y"
        strUSBKeyCodes(29) = "1D" : strKeyStrokes(29) = "z"
        strUSBKeyCodes(30) = "1E" : strKeyStrokes(30) = "1"
        strUSBKeyCodes(31) = "1F" : strKeyStrokes(31) = "2"
        strUSBKeyCodes(32) = "20" : strKeyStrokes(32) = "3"
        strUSBKeyCodes(33) = "21" : strKeyStrokes(33) = "4"
        strUSBKeyCodes(34) = "22" : strKeyStrokes(34) = "5"
        strUSBKeyCodes(35) = "23" : strKeyStrokes(35) = "6"
        strUSBKeyCodes(36) = "24" : strKeyStrokes(36) = "7"
        strUSBKeyCodes(37) = "25" : strKeyStrokes(37) = "8"
        strUSBKeyCodes(38) = "26" : strKeyStrokes(38) = "9"
        strUSBKeyCodes(39) = "27" : strKeyStrokes(39) = "0"
        strUSBKeyCodes(40) = "28" : strKeyStrokes(40) = "Enter"
        strUSBKeyCodes(41) = "29" : strKeyStrokes(41) = "Esc"
        strUSBKeyCodes(42) = "2A" : strKeyStrokes(42) = "Back Space"
        strUSBKeyCodes(43) = "2B" : strKeyStrokes(43) = "Tab"
        strUSBKeyCodes(44) = "2C" : strKeyStrokes(44) = "Space"
        strUSBKeyCodes(45) = "2D" : strKeyStrokes(45) = "-"
        strUSBKeyCodes(46) = "2E" : strKeyStrokes(46) = "="
        strUSBKeyCodes(47) = "2F" : strKeyStrokes(47) = "["
        strUSBKeyCodes(48) = "30" : strKeyStrokes(48) = "]"
        strUSBKeyCodes(49) = "31" : strKeyStrokes(49) = "\"
        strUSBKeyCodes(50) = "32" : strKeyStrokes(50) = "#"
        strUSBKeyCodes(51) = "33" : strKeyStrokes(51) = ";"
        strUSBKeyCodes(52) = "34" : strKeyStrokes(52) = "'"
        strUSBKeyCodes(53) = "35" : strKeyStrokes(53) = "`"
        strUSBKeyCodes(54) = "36" : strKeyStrokes(54) = ","
        strUSBKeyCodes(55) = "37" : strKeyStrokes(55) = "."
        strUSBKeyCodes(56) = "38" : strKeyStrokes(56) = "/"
        strUSBKeyCodes(57) = "39" : strKeyStrokes(57) = "Caps Lock"
        strUSBKeyCodes(58) = "3A" : strKeyStrokes(58) = "F1"
        strUSBKeyCodes(59) = "3B" : strKeyStrokes(59) = "F2"
        strUSBKeyCodes(60) = "3C" : strKeyStrokes(60) = "F3"
        strUSBKeyCodes(61) = "3D" : strKeyStrokes(61) = "F4"
        strUSBKeyCodes(62) = "3E" : strKeyStrokes(62) = "F5"
        strUSBKeyCodes(63) = "3F" : strKeyStrokes(63) = "F6"
        strUSBKeyCodes(64) = "40" : strKeyStrokes(64) = "F7"
        strUSBKeyCodes(65) = "41" : strKeyStrokes(65) = "F8"
        strUSBKeyCodes(66) = "42" : strKeyStrokes(66) = "F9"
        strUSBKeyCodes(67) = "43" : strKeyStrokes(67) = "F10"
        strUSBKeyCodes(68) = "44" : strKeyStrokes(68) = "F11"
        strUSBKeyCodes(69) = "45" : strKeyStrokes(69) = "F12"
        strUSBKeyCodes(70) = "46" : strKeyStrokes(70) = "PrtScn"
        strUSBKeyCodes(71) = "47" : strKeyStrokes(71) = "Scroll Lock"
        strUSBKeyCodes(72) = "48" : strKeyStrokes(72) = "Pause/Break"
        strUSBKeyCodes(73) = "49" : strKeyStrokes(73) = "Insert CP"
        strUSBKeyCodes(74) = "4A" : strKeyStrokes(74) = "Home CP"
        strUSBKeyCodes(75) = "4B" : strKeyStrokes(75) = "Page Up CP"
        strUSBKeyCodes(76) = "4C" : strKeyStrokes(76) = "Delete CP"
        strUSBKeyCodes(77) = "4D" : strKeyStrokes(77) = "End CP"
        strUSBKeyCodes(78) = "4E" : strKeyStrokes(78) = "Page Down CP"
        strUSBKeyCodes(79) = "4F" : strKeyStrokes(79) = "Right Arrow CP"
        strUSBKeyCodes(80) = "50" : strKeyStrokes(80) = "Left Arrow CP"
        strUSBKeyCodes(81) = "51" : strKeyStrokes(81) = "Down Arrow CP"
        strUSBKeyCodes(82) = "52" : strKeyStrokes(82) = "Up Arrow CP"
        strUSBKeyCodes(83) = "53" : strKeyStrokes(83) = "Num Lock"
        strUSBKeyCodes(84) = "54" : strKeyStrokes(84) = "/ KP"
        strUSBKeyCodes(85) = "55" : strKeyStrokes(85) = "* KP"
        strUSBKeyCodes(86) = "56" : strKeyStrokes(86) = "- KP"
        strUSBKeyCodes(87) = "57" : strKeyStrokes(87) = "+ KP"
        strUSBKeyCodes(88) = "58" : strKeyStrokes(88) = "Enter KP"
        strUSBKeyCodes(89) = "59" : strKeyStrokes(89) = "1 KP"
        strUSBKeyCodes(90) = "5A" : strKeyStrokes(90) = "2 KP"
        strUSBKeyCodes(91) = "5B" : strKeyStrokes(91) = "3 KP"
        strUSBKeyCodes(92) = "5C" : strKeyStrokes(92) = "4 KP"
        strUSBKeyCodes(93) = "5D" : strKeyStrokes(93) = "5 KP"
        strUSBKeyCodes(94) = "5E" : strKeyStrokes(94) = "6 KP"
        strUSBKeyCodes(95) = "5F" : strKeyStrokes(95) = "7 KP"
        strUSBKeyCodes(96) = "60" : strKeyStrokes(96) = "8 KP"
        strUSBKeyCodes(97) = "61" : strKeyStrokes(97) = "9 KP"
        strUSBKeyCodes(98) = "62" : strKeyStrokes(98) = "0 KP"
        strUSBKeyCodes(99) = "63" : strKeyStrokes(99) = ". KP"
        strUSBKeyCodes(100) = "64" : strKeyStrokes(100) = "\"
        strUSBKeyCodes(101) = "65" : strKeyStrokes(101) = "Win Menu"
        strUSBKeyCodes(102) = "01" : strKeyStrokes(102) = "Ctrl"
        strUSBKeyCodes(103) = "02" : strKeyStrokes(103) = "Shift"
        ' Entries 102 to 109 use single-bit values from 01 to 80, which repeat codes of earlier
        ' entries. For example, "04" appears at both 4 and 104.
        strUSBKeyCodes(104) = "04" : strKeyStrokes(104) = "Alt"
        strUSBKeyCodes(105) = "08" : strKeyStrokes(105) = "GUI"
        strUSBKeyCodes(106) = "10" : strKeyStrokes(106) = "Right Ctrl"
        strUSBKeyCodes(107) = "20" : strKeyStrokes(107) = "Right Shift"
        strUSBKeyCodes(108) = "40" : strKeyStrokes(108) = "Right Alt"
        strUSBKeyCodes(109) = "80" : strKeyStrokes(109) = "Right GUI"

        'Populate timer options
        For lngCount = 1 To 20
            ' The items are boxed integers. The interval handler converts them with Hex, so 12
            ' becomes "0C".
            cboUSBInterval.Items.Add(lngCount)
        Next
        ' Changing the selection raises the value-changed handler, which fills txtUSBInterval as
        ' soon as the list is filled.
        cboUSBInterval.SelectedIndex = 0

        'Populate mode options
        For lngCount = 1 To 3
            cboDefaultMode.Items.Add(lngCount)
        Next
        cboDefaultMode.SelectedIndex = 0

        'Populate number format options
        cboHEXorDEC.Items.Add("HEX")
        ' The option's index is the injected value: 0 for HEX and 1 for DEC, which become "00" and
        ' "01".
        cboHEXorDEC.Items.Add("DEC")
        cboHEXorDEC.SelectedIndex = 0

        'Populate return options
        cboReturn.Items.Add("No")
        ' The order matters in the same way: No is index 0 and Yes is index 1, giving "00" and
        ' "01".
        cboReturn.Items.Add("Yes")
        cboReturn.SelectedIndex = 0

        If Len(cboDefaultMode.SelectedItem.ToString = 1) <> 0 Then
            ' With the first items selected this gives "01" in both boxes, the same two-character
            ' form the change handlers produce.
            txtDefaultMode.Text = "0" & cboDefaultMode.SelectedItem.ToString
        Else
            txtDefaultMode.Text = cboDefaultMode.SelectedItem.ToString
        End If

        If Len(cboUSBInterval.SelectedItem.ToString = 1) <> 0 Then
            txtUSBInterval.Text = "0" & cboUSBInterval.SelectedItem.ToString
        Else
            txtUSBInterval.Text = cboUSBInterval.SelectedItem.ToString
        End If

    End Sub

    'USB interval selected
    Private Sub cboUSBInterval_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUSBInterval.SelectedValueChanged
        ' Pads to two characters because InjectKeyStroke3 overwrites exactly two. The interval goes
        ' in as a hex byte, so interval 12 is written as "0C", which the checksum reads as 0x0C.
        txtUSBInterval.Text = Hex(cboUSBInterval.SelectedItem)
        If txtUSBInterval.Text.Length < 2 Then
            txtUSBInterval.Text = "0" + txtUSBInterval.Text
        End If
    End Sub

    'Default mode selected
    Private Sub cboDefaultMode_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDefaultMode.SelectedValueChanged
        ' Modes 1 to 3 are single digits, so prefixing "0" gives "01" to "03" without any Hex
        ' conversion.
        txtDefaultMode.Text = "0" + cboDefaultMode.SelectedItem.ToString
    End Sub

    'Hex or dec selected
    Private Sub cboHEXorDEC_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboHEXorDEC.SelectedValueChanged
        ' Uses the index rather than the text, so the visible words never reach the hex text.
        txtHEXorDEC.Text = "0" + cboHEXorDEC.SelectedIndex.ToString
    End Sub

    'Return yes/no selected
    Private Sub cboReturn_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboReturn.SelectedValueChanged
        ' As above, the index gives "00" for No and "01" for Yes.
        txtReturn.Text = "0" + cboReturn.SelectedIndex.ToString
    End Sub

    'User presses yes that the connected device is the required responder
    Private Sub cmdYes_Click(sender As Object, e As EventArgs) Handles cmdYes.Click
        ' Writes and runs the check helper, joins the data of the check.hex it leaves, decodes
        ' twelve model characters and three version characters after the marker, and unlocks
        ' configuration only when the model text matches the expected literal exactly. Every
        ' failure path resets the cursor and leaves Update disabled.
        Dim dataArray As Byte()
        Dim strPathToFile As String
        Dim strDefaultModel As String
        Dim objHexFile As StreamReader
        Dim inputRec As String
        Dim lngAsciiCode As Integer

        'Set the required model
        strDefaultModel = "BBTKTTL2KEYS"

        'Set focus
        cmdTempFocus.Select()

        'Kill EXE files
        Try
            ' Removed first because the OpenOrCreate stream below writes over an existing file
            ' without shortening it.
            Kill("check.exe")
        Catch
        End Try

        'Embed EXE resource file
        strPathToFile = Path.Combine(Application.StartupPath, "check.exe")
        ' The bytes come from the project resources and are written to the startup folder, which
        ' is where the Shell call below starts the program.
        dataArray = My.Resources.checkexe
        Dim fStream As New FileStream(strPathToFile, FileMode.OpenOrCreate)
        Dim binWriter As New BinaryWriter(fStream)
        binWriter.Write(dataArray)
        binWriter.Close()
        fStream.Close()

        'Disable buttons
        cmdYes.Enabled = False
        ' All choice and action buttons stay disabled while check.exe runs, because Wait pumps
        ' messages and would otherwise accept clicks.
        cmdNo.Enabled = False
        cmdDontKnow.Enabled = False
        cmdUpdateModule.Enabled = False
        cmdFlashDefault.Enabled = False


        'Run the check.exe file
        Try
            ' Painting a line of spaces and refreshing clears the old text before the colour
            ' changes. Each Refresh paints at once, because the blocking Shell call stops normal
            ' painting.
            lblCheckingStatus.Text = "                                                                                                        "
            lblCheckingStatus.Refresh()
            lblCheckingStatus.ForeColor = Drawing.Color.Red
            lblCheckingStatus.Text = "Checking. Please wait..."
            lblCheckingStatus.Refresh()
            Me.Cursor = Cursors.WaitCursor
            Dim syspath As String = Application.StartupPath & "\check.exe"
            ' Blocks until check.exe exits. The exit code is not examined, so success is judged
            ' only by check.hex and its contents.
            procID = Shell(syspath, AppWinStyle.NormalFocus, True, -1)
            ' Adds a five-second pause after the helper exits before check.hex is opened.
            Wait(5000)
            'Read HEX file after it has been unziped
            ' A check.exe that leaves no check.hex is reported by the same Catch, which then stops,
            ' as the failed read below does.
            objHexFile = New StreamReader("check.hex")
        Catch
            ' A failure here re-enables the three choice buttons so the user can retry after
            ' reconnecting.
            lblCheckingStatus.Text = ""
            lblCheckingStatus.Refresh()
            lblCheckingStatus.Text = "Cannot check model or existing firmware version."
            lblCheckingStatus.Refresh()
            MessageBox.Show("Cannot check model or existing firmware version. Please ensure your TTL 2 KEYS module is connected to your comptuer whilst holding down the button.", "Model and Firmware Check", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'Enable buttons
            cmdYes.Enabled = True
            cmdNo.Enabled = True
            cmdDontKnow.Enabled = True
            cmdUpdateModule.Enabled = False
            cmdFlashDefault.Enabled = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        'Kill EXE files
        Try
            ' check.exe is no longer needed once check.hex is open. Any failure to delete it is
            ' ignored.
            Kill("check.exe")
        Catch
        End Try

        strDeviceModel = ""
        strDeviceVersion = ""
        strCheckHexFile = ""

        ' Drops the first nine characters and the last two. A 43-character record gives 43 − 9 =
        ' 34 characters, then 34 − 2 = 32.
        inputRec = objHexFile.ReadLine
        inputRec = Mid(inputRec, 10, inputRec.Length)
        inputRec = Mid(inputRec, 1, inputRec.Length - 2)
        strCheckHexFile = inputRec

        ' ReadLine returns Nothing at the end of the file. That value fails the check below, so
        ' only real records are appended, and the next test then ends the loop.
        Do While inputRec IsNot Nothing
            'Process the record
            inputRec = objHexFile.ReadLine
            ' A String compared with Nothing treats it as empty, so blank lines are skipped as
            ' well as the end of the file.
            If inputRec <> Nothing Then
                inputRec = Mid(inputRec, 10, inputRec.Length)
                inputRec = Mid(inputRec, 1, inputRec.Length - 2)
                strCheckHexFile = strCheckHexFile & inputRec
            End If
        Loop
        objHexFile.Close()
        objHexFile.Dispose()
        rtfNewHexFile.Text = strCheckHexFile

        ' Fewer than 100 joined characters counts as a failed read. The user can retry, and
        ' check.hex is left for the next load or closing to delete.
        If Len(strCheckHexFile) < 100 Then
            lblCheckingStatus.Text = "Cannot check model or existing firmware version."
            lblCheckingStatus.Refresh()
            MessageBox.Show("Cannot check model or existing firmware version. Please ensure your TTL 2 KEYS module was connected to your comptuer whilst holding down the button.", "Model and Firmware Check", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'Enable buttons
            cmdYes.Enabled = True
            cmdNo.Enabled = True
            cmdDontKnow.Enabled = True
            cmdUpdateModule.Enabled = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'Check model number and get version number
        Dim lngIdentifierOffset As Long
        Dim strIdentifier As String

        lngIdentifierOffset = 0
        ' InStr is 1-based and returns 0 when the marker is missing, which sends control to the
        ' mismatch branch.
        lngIdentifierOffset = InStr(strCheckHexFile, "2A2A2A")

        'Check model number
        If lngIdentifierOffset > 0 Then
            ' Takes 30 characters, that is 15 hex pairs, after the six marker characters. A marker
            ' at 501 gives characters 507 to 536.
            strIdentifier = Mid(strCheckHexFile, lngIdentifierOffset + 6, 30)

            'Convert the hex to model and version characters
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 1, 2))
            ' Chr of each pair's value gives one character. Pairs 1 to 12 form the model text.
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 3, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 5, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 7, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 9, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 11, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 13, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 15, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 17, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 19, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 21, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 23, 2))
            strDeviceModel = strDeviceModel & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 25, 2))
            ' Pairs 13 to 15 form the version text.
            strDeviceVersion = strDeviceVersion & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 27, 2))
            strDeviceVersion = strDeviceVersion & Chr(lngAsciiCode)
            lngAsciiCode = Val("&H" + Mid(strIdentifier, 29, 2))
            strDeviceVersion = strDeviceVersion & Chr(lngAsciiCode)

            ' Exact string equality with the literal set at the top. A model of any other length
            ' or any single different character fails.
            If strDeviceModel = strDefaultModel Then
                lblCheckingStatus.ForeColor = Drawing.Color.Green
                lblCheckingStatus.Text = strDeviceModel & " " & strDeviceVersion
                lblCheckingStatus.Refresh()
                MessageBox.Show("Please unplug and then replug your TTL 2 KEYS module whilst holding down the button." + vbCrLf + vbCrLf + "Configure your TTL 2 KEYS module and then click on Update." + vbCrLf + vbCrLf + "Consult the instructions panel for more information.", "Configuration Status: TTL 2 KEYS module confirmed", MessageBoxButtons.OK, MessageBoxIcon.Information)

                'Enable buttons
                cmdNo.Enabled = False
                ' The success path unlocks Update, default flash and the four option lists. Yes
                ' stays disabled from the start of the click.
                cmdDontKnow.Enabled = False
                cmdUpdateModule.Enabled = True
                cmdFlashDefault.Enabled = True
                cboUSBInterval.Enabled = True
                cboDefaultMode.Enabled = True
                cboHEXorDEC.Enabled = True
                cboReturn.Enabled = True
                cboDefaultMode.Focus()
            Else
                ' Unlike the marker-missing branch below, this branch re-enables no buttons.
                lblCheckingStatus.ForeColor = Drawing.Color.Red
                lblCheckingStatus.Text = strDeviceModel & " " & strDeviceVersion
                lblCheckingStatus.Refresh()
                MessageBox.Show("Your response device model does not match the model this utlity and firmware are designed to work with. Please contact Fabrikam Instruments for advice.", "Model and Firmware Check", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            ' When no marker is found the three choice buttons are enabled again so the user can
            ' run the check again.
            lblCheckingStatus.ForeColor = Drawing.Color.Red
            lblCheckingStatus.Text = "Model mismatch!"
            lblCheckingStatus.Refresh()
            MessageBox.Show("Your response device model does not match the model this utlity and firmware are designed to work with. Please contact Fabrikam Instruments for advice.", "Model and Firmware Check", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'Enable buttons
            cmdYes.Enabled = True
            cmdNo.Enabled = True
            cmdDontKnow.Enabled = True
            cmdUpdateModule.Enabled = False
        End If

        'kill hex file
        Try
            ' Reached after the success and both mismatch paths. The early exits leave check.hex
            ' to be deleted at the next load or closing.
            Kill("check.hex")
        Catch
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    'User presses no that the connected device is not the required responder
    Private Sub cmdNo_Click(sender As Object, e As EventArgs) Handles cmdNo.Click
        'Disable buttons
        cmdYes.Enabled = False
        ' Both other choices are disabled while the message shows. After it closes, End stops the
        ' application.
        cmdDontKnow.Enabled = False
        MessageBox.Show("Please download the correct configuration utility and firmware for your response device.", "Configuration Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Application.DoEvents()
        End
    End Sub

    'User presses don't know whether the connected device is the required responder
    Private Sub cmdDontKnow_Click(sender As Object, e As EventArgs) Handles cmdDontKnow.Click
        'Disable buttons
        cmdYes.Enabled = False
        ' Same as the No path: End stops the application, and leftover files are deleted at the
        ' next form load.
        cmdNo.Enabled = False
        MessageBox.Show("Please download the correct configuration utility and firmware for your response device. If you are unsure please consult our website or contact us for further advice.", "Configuration Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Application.DoEvents()
        End
    End Sub

    'Flash new configuration to module
    Private Sub cmdFlash_Click(sender As Object, e As EventArgs) Handles cmdUpdateModule.Click

        'Disable buttons
        cmdFlashDefault.Enabled = False
        ' Locks every control that could start another flash, because the waits below pump
        ' messages.
        cmdUpdateModule.Enabled = False
        cboUSBInterval.Enabled = False
        cboDefaultMode.Enabled = False
        cboHEXorDEC.Enabled = False
        cboReturn.Enabled = False

        'Refresh buttons
        cmdFlashDefault.Refresh()
        ' Each Refresh paints the disabled state now, before the handler blocks.
        cmdUpdateModule.Refresh()
        cboUSBInterval.Refresh()
        cboDefaultMode.Refresh()
        cboHEXorDEC.Refresh()
        cboReturn.Refresh()
        Me.Refresh()

        'Set focus
        cmdTempFocus.Select()
        ' Processes the focus change and the repaints before the file writes and waits.
        Application.DoEvents()

        Dim strPathToFile As String
        Dim dataArray As Byte()

        'Embed exe resource file
        strPathToFile = Path.Combine(Application.StartupPath, "new.exe")
        ' new.exe is written into the startup folder, the folder the later Shell call uses.
        dataArray = My.Resources.newexe
        ' new.exe and default.hex are deleted at form load and after each run, or at closing when
        ' new.exe could not be started. This matters because OpenOrCreate does not truncate a
        ' longer existing file.
        Dim fStream As New FileStream(strPathToFile, FileMode.OpenOrCreate)
        Dim binWriter As New BinaryWriter(fStream)
        binWriter.Write(dataArray)
        binWriter.Close()
        fStream.Close()

        'Embed hex resource file
        strPathToFile = Path.Combine(Application.StartupPath, "default.hex")
        ' default.hex is written into the startup folder, where LoadDefaultHexFile reads it.
        dataArray = My.Resources.defaulthex
        Dim fStream2 As New FileStream(strPathToFile, FileMode.OpenOrCreate)
        Dim binWriter2 As New BinaryWriter(fStream2)
        binWriter2.Write(dataArray)
        binWriter2.Close()
        fStream2.Close()

        'Load default.hex file  and log to strdefaulthexfile is loaded to this value
        'Then save the file as new.hex
        Call LoadDefaultHexFile()
        ' Order matters: the load must come first, each injection builds on the text the previous
        ' one stored, and the checksum must follow all four. txtDefaultMode "02", for example,
        ' replaces characters 21178 and 21179.
        Call InjectKeyStroke3(21177, txtDefaultMode.Text)
        Call InjectKeyStroke3(21181, txtHEXorDEC.Text)
        Call InjectKeyStroke3(21185, txtUSBInterval.Text)
        Call InjectKeyStroke3(21189, txtReturn.Text)
        ' Recomputes the byte over characters 21158 to 21197, which now hold the four injected
        ' pairs, and writes it at 21198 and 21199.
        Call Checksum3_40(21157, 21199)
        ' Writes strNewHexFile, which after Checksum3_40 holds every splice.
        Call SaveNewFile()
        Application.DoEvents()
        ' A five-second pause with the form still responsive before the flashing helper is
        ' started.
        Wait(5000)

        'Run new.exe
        Try
            lblCheckingStatus.Text = "                                                                                                        "
            lblCheckingStatus.Refresh()
            lblCheckingStatus.ForeColor = Drawing.Color.Green
            lblCheckingStatus.Text = "Storing new configuration. Please wait..."
            lblCheckingStatus.Refresh()
            Me.Cursor = Cursors.WaitCursor
            Dim syspath As String = Application.StartupPath & "\new.exe"
            ' Blocks until new.exe exits. Only an exception from starting it reaches the Catch,
            ' and its exit code is not checked.
            procID = Shell(syspath, AppWinStyle.NormalFocus, True, -1)
            ' Another five-second pause after the helper exits, before the files are deleted.
            Wait(5000)
        Catch
            ' On failure the option lists stay disabled and only the three choice buttons come
            ' back, so the user must start again with the model check.
            lblCheckingStatus.ForeColor = Drawing.Color.Red
            lblCheckingStatus.Text = "                                                                                                        "
            lblCheckingStatus.Refresh()
            lblCheckingStatus.Text = "An error has occurred."
            lblCheckingStatus.Refresh()
            MessageBox.Show("Cannot store new configuration. Please ensure your response device was connected to your comptuer whilst holding down button 1.", "An Error Has Occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'Enable buttons
            cmdYes.Enabled = True
            ' Update and default flash stay disabled here until a model check passes or Ctrl+F is
            ' used.
            cmdNo.Enabled = True
            cmdDontKnow.Enabled = True
            cmdUpdateModule.Enabled = False
            cmdFlashDefault.Enabled = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        'kill exe 
        Try
            ' Cleanup after a run that started. Each Kill is guarded so that a missing file does
            ' not stop the rest.
            Kill("new.exe")
        Catch
        End Try
        'kill hex
        Try
            ' new.hex is deleted by the same bare name SaveNewFile used.
            Kill("new.hex")
        Catch
        End Try
        Try
            Kill("default.hex")
        Catch
        End Try
        ' Restores the cursor before the final message, since End follows without returning to the
        ' form.
        Me.Cursor = Cursors.Default

        'Show completion message
        lblCheckingStatus.Text = "                                                                                                        "
        lblCheckingStatus.Refresh()
        lblCheckingStatus.ForeColor = Drawing.Color.Black
        ' Leaves a neutral status text showing while the completion message is up.
        lblCheckingStatus.Text = "N/A"
        lblCheckingStatus.Refresh()
        ' End after the message closes the application, so no further configuration happens in
        ' this session.
        MessageBox.Show("Your response device has been configured. Please test the button keystrokes in a plain text editor.", "Configuration Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Application.DoEvents()
        End
    End Sub

    'Load exported device config file and read model and version
    Private Sub cmdLoadExportedHex_Click(sender As Object, e As EventArgs) Handles cmdLoadExportedHex.Click
        ' Reads a check.hex that already exists, for example one left by cmdRunCheck_Click. It
        ' uses the same record trimming as cmdYes_Click but a shorter identifier split.
        Dim objHexFile As New StreamReader("check.hex")
        Dim lngIdentifierOffset As Long
        Dim strIdentifier As String
        Dim lngAsciiChar As Integer

        Dim inputRec As String

        ' Clears the shared fields so that a later read does not append to the previous model and
        ' version.
        strDeviceModel = ""
        strDeviceVersion = ""
        strCheckHexFile = ""

        ' Each record loses its first nine characters and its last two, as in cmdYes_Click.
        inputRec = objHexFile.ReadLine
        inputRec = Mid(inputRec, 10, inputRec.Length)
        inputRec = Mid(inputRec, 1, inputRec.Length - 2)
        strCheckHexFile = inputRec

        ' Stops on the Nothing from ReadLine, and the check inside also skips blank lines.
        Do While inputRec IsNot Nothing
            'Process the record
            inputRec = objHexFile.ReadLine
            If inputRec <> Nothing Then
                inputRec = Mid(inputRec, 10, inputRec.Length)
                inputRec = Mid(inputRec, 1, inputRec.Length - 2)
                strCheckHexFile = strCheckHexFile & inputRec
            End If
        Loop
        objHexFile.Close()
        objHexFile.Dispose()
        rtfNewHexFile.Text = strCheckHexFile

        'Check model number and get version number
        lngIdentifierOffset = 0
        ' If the marker is missing, InStr returns 0 and the read below starts at character 6 of
        ' the joined data.
        lngIdentifierOffset = InStr(strCheckHexFile, "2A2A2A")

        ' Only 20 characters are taken here, 10 pairs, against 30 in cmdYes_Click.
        strIdentifier = Mid(strCheckHexFile, lngIdentifierOffset + 6, 20)

        'Convert the hex to model and version characters
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 1, 2))
        ' Pairs 1 to 5 become the model text here, while cmdYes_Click uses twelve pairs.
        strDeviceModel = strDeviceModel & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 3, 2))
        strDeviceModel = strDeviceModel & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 5, 2))
        strDeviceModel = strDeviceModel & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 7, 2))
        strDeviceModel = strDeviceModel & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 9, 2))
        strDeviceModel = strDeviceModel & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 11, 2))
        ' Pairs 6 to 10 become the version text.
        strDeviceVersion = strDeviceVersion & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 13, 2))
        strDeviceVersion = strDeviceVersion & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 15, 2))
        strDeviceVersion = strDeviceVersion & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 17, 2))
        strDeviceVersion = strDeviceVersion & Chr(lngAsciiChar)
        lngAsciiChar = Val("&H" + Mid(strIdentifier, 19, 2))
        strDeviceVersion = strDeviceVersion & Chr(lngAsciiChar)
        ' Shows the model and version separated by one space. Nothing is compared or unlocked.
        txtModelVersion.Text = strDeviceModel & " " & strDeviceVersion

        ' An audible signal that the read has finished.
        Beep()
    End Sub

    ''' <summary>
    ''' Unlike the other writes, WriteAllBytes replaces the whole file, so no earlier delete is
    ''' needed.
    ''' </summary>
    Private Sub cmdRunCheck_Click(sender As Object, e As EventArgs) Handles cmdRunCheck.Click
        'Embed EXE resource file and run it, as cmdYes_Click does, leaving check.hex for Load Exported Hex
        File.WriteAllBytes(Path.Combine(Application.StartupPath, "check.exe"), My.Resources.checkexe)
        ' Blocks until check.exe exits and then returns, leaving check.hex for Load Exported Hex.
        ' This handler has no Try, unlike the other Shell calls.
        procID = Shell(Application.StartupPath & "\check.exe", AppWinStyle.NormalFocus, True, -1)
    End Sub

    ''' <summary>
    ''' Writes default.exe and an unmodified default.hex to the startup folder, runs default.exe,
    ''' deletes both files and ends the application. No splicing happens on this path.
    ''' </summary>
    Private Sub cmdFlashDefault_Click(sender As Object, e As EventArgs) Handles cmdFlashDefault.Click

        'Disable buttons
        cmdFlashDefault.Enabled = False
        ' As in cmdFlash_Click, every control that could start another run is locked before the
        ' blocking work.
        cmdUpdateModule.Enabled = False
        cboUSBInterval.Enabled = False
        cboDefaultMode.Enabled = False
        cboHEXorDEC.Enabled = False
        cboReturn.Enabled = False

        'Refresh buttons
        cmdFlashDefault.Refresh()
        cmdUpdateModule.Refresh()
        cboUSBInterval.Refresh()
        cboDefaultMode.Refresh()
        cboHEXorDEC.Refresh()
        cboReturn.Refresh()
        Me.Refresh()

        'Set focus
        cmdTempFocus.Select()
        Application.DoEvents()

        Dim strPathToFile As String
        Dim dataArray As Byte()

        'Embed exe resource file
        strPathToFile = Path.Combine(Application.StartupPath, "default.exe")
        ' Uses the same OpenOrCreate write as the other helpers, and depends on the deletes at
        ' form load, at closing and after runs to find no older file.
        dataArray = My.Resources.defaultexe
        Dim fStream As New FileStream(strPathToFile, FileMode.OpenOrCreate)
        Dim binWriter As New BinaryWriter(fStream)
        binWriter.Write(dataArray)
        binWriter.Close()
        fStream.Close()

        'Embed hex resource file
        strPathToFile = Path.Combine(Application.StartupPath, "default.hex")
        ' The bundled default.hex is written as it stands, without passing through
        ' LoadDefaultHexFile or the injection calls.
        dataArray = My.Resources.defaulthex
        Dim fStream2 As New FileStream(strPathToFile, FileMode.OpenOrCreate)
        Dim binWriter2 As New BinaryWriter(fStream2)
        binWriter2.Write(dataArray)
        binWriter2.Close()
        fStream2.Close()


        'Run default.exe
        Try
            ' Blanks and refreshes the status line so the new text paints before Shell blocks.
            lblCheckingStatus.Text = "                                                                                                        "
            lblCheckingStatus.Refresh()
            lblCheckingStatus.ForeColor = Drawing.Color.Green
            lblCheckingStatus.Text = "Restoring to default. Please wait..."
            lblCheckingStatus.Refresh()
            Me.Cursor = Cursors.WaitCursor
            ' default.exe is started by its full path in the startup folder, where it was written,
            ' as in cmdYes_Click and cmdFlash_Click.
            procID = Shell(Application.StartupPath & "\default.exe", AppWinStyle.NormalFocus, True, -1)
            ' A five-second responsive pause after default.exe exits.
            Wait(5000)
        Catch
            ' On failure the choice buttons return, while both flash buttons and these two option
            ' lists stay disabled.
            lblCheckingStatus.ForeColor = Drawing.Color.Red
            lblCheckingStatus.Text = "                                                                                                        "
            lblCheckingStatus.Refresh()
            lblCheckingStatus.Text = "An erorr has occurred."
            lblCheckingStatus.Refresh()
            MessageBox.Show("Cannot restore to default settings. Please ensure your response device was connected to your comptuer whilst holding down button 1.", "An Error Has Occurred", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'Enable buttons
            cmdYes.Enabled = True
            cmdNo.Enabled = True
            cmdDontKnow.Enabled = True
            cmdUpdateModule.Enabled = False
            cmdFlashDefault.Enabled = False
            ' Only these two lists are disabled again here. The other two were already disabled at
            ' the start of this click.
            cboHEXorDEC.Enabled = False
            cboReturn.Enabled = False
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        'kill exe
        Try
            ' Deletes both files after a run that started. Each Kill is guarded so that a missing
            ' file is ignored.
            Kill("default.exe")
        Catch
        End Try
        Try
            Kill("default.hex")
        Catch
        End Try

        ' The cursor is restored before the completion message.
        Me.Cursor = Cursors.Default

        'Show completion message
        lblCheckingStatus.Text = "                                                                                                        "
        lblCheckingStatus.Refresh()
        lblCheckingStatus.ForeColor = Drawing.Color.Black
        lblCheckingStatus.Text = "N/A"
        lblCheckingStatus.Refresh()
        ' End follows this message, so the application closes once the user acknowledges it.
        MessageBox.Show("Your response device has been configured. Please test the button keystrokes in a plain text editor.", "Configuration Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Application.DoEvents()
        End
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub grpMapButtons_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label18_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label23_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtButton6_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub GroupBox5_Enter(sender As Object, e As EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub lblQuestion_Click(sender As Object, e As EventArgs) Handles lblQuestion.Click

    End Sub

    Private Sub grpDebugging_Enter(sender As Object, e As EventArgs) Handles grpDebugging.Enter

    End Sub

End Class
