Imports BrainSchool
Imports Imaging

''' <summary>
''' Opens the main window as Sub Main does, on a fresh data file in the program's folder, and works it
''' as a user would.
''' </summary>
Public Module MainWindow
    Private _last As frmBrainSchool

    Public Function Open() As frmBrainSchool
        AppState.AppFolder = System.IO.Path.GetDirectoryName(GetType(frmBrainSchool).Assembly.Location)
        System.IO.File.Delete(frmBrainSchool.DataFilePath())
        Return Show()
    End Function

    ''' <summary>
    ''' Opens a main window after stopping the last one's timers, which outlive its disposal, and
    ''' closing any game it left open.
    ''' </summary>
    Private Function Show() As frmBrainSchool
        If _last IsNot Nothing Then
            For Each field As Reflection.FieldInfo In GetType(frmBrainSchool).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If field.FieldType Is GetType(Timer) Then CType(field.GetValue(_last), Timer).Stop()
            Next
        End If
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            open.Close()
        Next
        AppState.RoundState.GameName = ""
        AppState.RoundState.Completed = False
        AppState.RoundState.Aborted = False
        _last = New frmBrainSchool()
        _last.Show()
        Application.DoEvents()
        Return _last
    End Function

    ''' <summary>
    ''' Reopens the window on the data file the last one left, as a restart does.
    ''' </summary>
    Public Function Restart(ByVal form As frmBrainSchool) As frmBrainSchool
        form.Dispose()
        AppState.CurrentPupil = 0
        Return Show()
    End Function

    Public Function MessageCaption(ByVal item As MenuItem) As String
        Return MessageCaption(AddressOf item.PerformClick)
    End Function

    ''' <summary>
    ''' Runs the action and returns the caption of the message box it shows, closing the box; Nothing
    ''' when it shows none.
    ''' </summary>
    Public Function MessageCaption(ByVal action As Action) As String
        Dim caption As String = Nothing
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms
                                        If open.Modal Then
                                            caption = open.Text
                                            open.Close()
                                            closer.Stop()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Dispose()
        Return caption
    End Function

    ''' <summary>
    ''' Clicks level 1 to 5 of a row (0 to 4) on the menu page shown, as the mouse does in the large
    ''' layout.
    ''' </summary>
    Public Sub ClickGame(ByVal form As frmBrainSchool, ByVal row As Integer, ByVal level As Integer)
        Dim handler As Reflection.MethodInfo = GetType(frmBrainSchool).GetMethod("picGameDisplay_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        handler.Invoke(form, {form.picGameDisplay, New MouseEventArgs(MouseButtons.Left, 1, 50 + 80 * (level - 1), 45 + 106 * row, 0)})
    End Sub

    ''' <summary>
    ''' Starts a game at a level through its launcher, as the gate does once it lets the game pass,
    ''' and waits for its form.
    ''' </summary>
    Public Function Launch(ByVal form As frmBrainSchool, ByVal launcher As String, ByVal level As Integer, ByVal game As Type) As Boolean
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(frmBrainSchool).GetField("chosenLevel", flags).SetValue(form, level)
        GetType(frmBrainSchool).GetMethod(launcher, flags).Invoke(form, Nothing)
        Return WaitFor(form, Function() IsOpen(game))
    End Function

    ''' <summary>
    ''' Presses a key of a digit keypad ("12345C" over "67890E") as the mouse does.
    ''' </summary>
    Public Sub PressKey(ByVal keypad As Control, ByVal key As Char)
        Dim index As Integer = "12345C67890E".IndexOf(key)
        Click(keypad, (index Mod 6) * (keypad.Width \ 6) + 5, (index \ 6) * (keypad.Height \ 2) + 5)
    End Sub

    ''' <summary>
    ''' Types an answer on a game's digit keypad and presses Enter.
    ''' </summary>
    Public Sub Answer(ByVal game As Form, ByVal typed As String)
        For Each key As Char In typed & "E"
            PressKey(game.Controls.OfType(Of App.Tiles.TileGridControl)().Single(), key)
        Next
    End Sub

    ''' <summary>
    ''' Reads the sum Simple Sums shows ("a + b = ?") and types its total, or one more when wrong;
    ''' returns the total.
    ''' </summary>
    Public Function AnswerSum(ByVal game As Form, ByVal right As Boolean) As Integer
        Dim terms() As String = game.Controls.OfType(Of Label)().Single(Function(line) line.Text.EndsWith("= ?")).Text.Split(" "c)
        Dim total As Integer = CInt(terms(0)) + CInt(terms(2))
        Answer(game, CStr(If(right, total, total + 1)))
        Return total
    End Function

    ''' <summary>
    ''' Presses and releases the left button at (x, y) on the control, as the mouse does.
    ''' </summary>
    Public Sub Click(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Control).GetMethod("OnMouseDown", flags).Invoke(target, {args})
        GetType(Control).GetMethod("OnMouseUp", flags).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' A picture of the given size, all magenta, the colour the keypads key out.
    ''' </summary>
    Public Function Magenta(ByVal size As Size) As Bitmap
        Dim picture As New Bitmap(size.Width, size.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(Color.Magenta)
        End Using
        Return picture
    End Function

    ''' <summary>
    ''' The control as it paints itself.
    ''' </summary>
    Public Function Shot(ByVal control As Control) As Bitmap
        Dim picture As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(picture, New Rectangle(Point.Empty, control.Size))
        Return picture
    End Function

    ''' <summary>
    ''' Lets the window's timers run quickly until the condition holds or a few seconds pass.
    ''' </summary>
    Public Function WaitFor(ByVal form As frmBrainSchool, ByVal condition As Func(Of Boolean)) As Boolean
        For Each timer As Timer In {form.timDisplayLevelInfo, form.timDelayB4WeDisplayTargetInfo, form.timDisplayLevelAndTargetInfoForAMomentLonger, form.timStartGame, form.timDisplayResultsForAMoment, form.timHideProgressMessage, form.timHideExpertMessage}
            timer.Interval = 1
        Next
        Dim limit As Date = Now.AddSeconds(5)
        Do Until condition() Or Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' Brings the main window back once a game has closed and waits until a line of the results
    ''' screen ends with the text.
    ''' </summary>
    Public Function ShowsResult(ByVal form As frmBrainSchool, ByVal text As String) As Boolean
        form.timDisplayResultsForAMoment.Interval = 60000
        form.Activate()
        Dim limit As Date = Now.AddSeconds(5)
        Do Until form.Controls.OfType(Of Label)().Any(Function(line) line.Visible And line.Text.EndsWith(text)) Or Now > limit
            Application.DoEvents()
        Loop
        Return Now <= limit
    End Function

    ''' <summary>
    ''' The same for a game scored by its time: a line of the results screen starts with the seconds
    ''' taken.
    ''' </summary>
    Public Function ShowsTime(ByVal form As frmBrainSchool) As Boolean
        form.timDisplayResultsForAMoment.Interval = 60000
        form.Activate()
        Dim shown As String = FormatNumber(AppState.RoundState.SecondsTaken, 2, TriState.True, TriState.False, TriState.False)
        Return WaitFor(form, Function() form.Controls.OfType(Of Label)().Any(Function(line) line.Visible And line.Text.StartsWith(shown)))
    End Function

    ''' <summary>
    ''' Starts Heaviest at level 1, lets it report the score out of 10 and close, and brings the main
    ''' window back to the front.
    ''' </summary>
    Public Sub PlayHeaviest(ByVal form As frmBrainSchool, ByVal correct As Integer)
        ClickGame(form, 1, 1)
        Assert.True(WaitFor(form, Function() IsOpen(GetType(frmHeaviest))))
        AppState.RoundState.CorrectCount = correct
        AppState.RoundState.QuestionCount = 10
        AppState.RoundState.SecondsTaken = 42
        AppState.RoundState.Completed = True
        frmHeaviest.DefInstance.Close()
        Assert.True(ShowsResult(form, correct.ToString()))
        Assert.True(WaitFor(form, Function() form.mnuMain.Enabled))
    End Sub

    Public Function IsOpen(ByVal formType As Type) As Boolean
        Return Application.OpenForms.Cast(Of Form)().Any(Function(open) open.GetType() Is formType)
    End Function
End Module
