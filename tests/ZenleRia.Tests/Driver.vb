''' <summary>
''' Uses frmMain as a person would. Steps: a button's name clicks it, NAME=INDEX picks an option,
''' ^F presses Ctrl+F, and #ANSWER sets the button (OK, Yes, No, Cancel)
''' that answers every message box from then on. The captions of the message boxes are kept, and
''' printed with Echo.
''' </summary>
Public Class Driver
    Private ReadOnly steps As Queue(Of String)
    Private answer As String = "OK"
    Private busy As Boolean
    Public ReadOnly Captions As New List(Of String)
    Public Echo As Boolean
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub New(ParamArray steps As String())
        Me.steps = New Queue(Of String)(steps)
        Ticker.Start()
    End Sub

    ' Takes every step now, on a form the test made.
    Public Sub RunOn(form As Form)
        busy = True
        Do While steps.Count > 0
            TakeStep(form, steps.Dequeue())
        Loop
        busy = False
        Ticker.Stop()
    End Sub

    ' Answers an open message box; while no step is under way, takes the next on the program's own form.
    Private Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf box IsNot ZenleRia.frmMain Then
                Captions.Add(box.Text)
                If Echo Then Console.WriteLine(box.Text)
                Dim button As Button = box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = answer)
                button.PerformClick()
                Return
            End If
        Next
        Dim main As Form = Application.OpenForms.OfType(Of ZenleRia.frmMain).FirstOrDefault()
        If busy OrElse steps.Count = 0 OrElse main Is Nothing OrElse Not main.Visible Then Return
        ' Taken from the message loop, not in this handler: Mono does not tick a timer again while
        ' its handler runs, and the step's message boxes need the ticks.
        busy = True
        main.BeginInvoke(Sub()
                             TakeStep(main, steps.Dequeue())
                             busy = False
                         End Sub)
    End Sub

    Private Sub TakeStep(form As Form, stepText As String)
        Dim parts As String() = stepText.Split("="c)
        If stepText.StartsWith("#") Then
            answer = stepText.Substring(1)
        ElseIf stepText = "^F" Then
            ' Real key presses from the X server, which Mono's SendKeys does not make.
            ' A click into the instructions first, as Mono gives the focus back to no control after a message box.
            Dim instructions As Long = Find(Of TextBox)(form, "TextBox1").Handle.ToInt64()
            Using keys As Process = Process.Start("xdotool", "windowfocus --sync " & instructions & " mousemove --window " & instructions & " 5 5 click 1 key ctrl+f")
                Dim pressed As Stopwatch = Stopwatch.StartNew()
                Do Until keys.HasExited AndAlso pressed.ElapsedMilliseconds > 1000
                    Application.DoEvents()
                Loop
            End Using
        ElseIf parts.Length = 2 Then
            Find(Of ComboBox)(form, parts(0)).SelectedIndex = CInt(parts(1))
        Else
            Find(Of Button)(form, stepText).PerformClick()
        End If
        Application.DoEvents()
    End Sub
End Class
