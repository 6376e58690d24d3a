''' <summary>
''' The README's test command runs these on the Xvfb display, with the test host's clock starting at
''' 09:05 UTC through libfaketime. One class, so that no two programs show their boxes at once.
''' </summary>
Public Class AboutBox1Tests
  Private Shared ReadOnly WarningCaptions As String() = {"WARNING:", "FABRICATION ERROR:", "MEETING REQUEST:",
    "UNEXPECTED ERROR FAILURE:", "Falkens Maze", "POSSIBLE VIRUS DETECTED", "WARNING: MEMORY SHORT", "NOISE WARNING:",
    "FRISBEE ERROR", "QUALIFICATION ERROR"}

  <Fact>
  Public Sub StartShowsTheWindowAndKeepsRunning()
    ' The "@" form starts the fake clock at that instant and lets it keep running, so the program
    ' sees a morning time outside any lunch window.
    Run("@2026-12-16 09:05:00",
      Sub(program)
        Assert.NotNull(WaitForWindow("^Early Warning$", 20))
        Threading.Thread.Sleep(2000)
        Assert.False(program.HasExited)
      End Sub)
  End Sub

  <Fact>
  Public Sub GetTimeShowsTheClockWithTwoDigitMinutes()
    Dim shown As String = Nothing
    ' A WinForms timer still ticks while the modal message box runs its own message loop, so this
    ' handler can read and close the box that GetTime opens.
    Dim closer As New Timer With {.Interval = 100}
    AddHandler closer.Tick,
      Sub()
        For Each box As Form In Application.OpenForms
          If box.GetType().Name = "MessageBoxForm" Then
            ' Reads the box's private text field by reflection, because the box exposes no public
            ' way to get its message.
            shown = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            box.Close()
            Exit For
          End If
        Next
      End Sub
    closer.Start()
    Using form As New AboutBox1()
      form.GetTime()
    End Using
    closer.Stop()
    ' With the host clock at 09:05, the hour shows without a leading zero while the minutes keep
    ' two digits.
    Assert.Equal("Current Time: 9:05", shown)
  End Sub

  <Fact>
  Public Sub LunchReminderShowsOncePerRun()
    Run("@2026-12-16 11:30:00 x20",
      Sub(program)
        Dim box = WaitForWindow("Low Resources", 20)
        Assert.NotNull(box)
        ' Sends Return to that window id to dismiss the reminder, as a user would.
        Process.Start("xdotool", "key --window " & box & " Return").WaitForExit()
        ' 60 ticks at twenty times the speed.
        Threading.Thread.Sleep(3000)
        ' Three real seconds are sixty fake ones, so the reminder must not reappear within that
        ' span.
        Assert.Null(FindWindow("Low Resources"))
      End Sub)
  End Sub

  <Fact>
  Public Sub WarningShowsOutsideLunchAndProgramKeepsRunning()
    Run("@2026-12-16 13:00:00 x20",
      Sub(program)
        ' The captions are joined into one anchored alternation, so any single warning title
        ' counts as a match.
        Assert.NotNull(WaitForWindow("^(" & String.Join("|", WarningCaptions) & ")$", 30))
        Assert.Null(FindWindow("Low Resources"))
        Assert.False(program.HasExited)
      End Sub)
  End Sub

  ''' <summary>Starts the program under Mono as a user does, its clock set by libfaketime.</summary>
  Private Shared Sub Run(fakeTime As String, check As Action(Of Process))
    ' CodeBase is a URI, and LocalPath turns it into a file path, which is quoted to survive
    ' spaces; shell execution is off so the environment variable can be set.
    Dim start As New ProcessStartInfo("mono", """" & New Uri(GetType(AboutBox1).Assembly.CodeBase).LocalPath & """") With {.UseShellExecute = False}
    start.EnvironmentVariables("FAKETIME") = fakeTime
    Dim program = Process.Start(start)
    Try
      check(program)
    Finally
      ' Runs even when the check throws, so no stray window is left for the next test.
      If Not program.HasExited Then program.Kill()
      program.WaitForExit()
    End Try
  End Sub

  Private Shared Function WaitForWindow(title As String, seconds As Integer) As String
    Dim watch = Stopwatch.StartNew()
    ' Checks at least once and then every 200 ms until the deadline, returning the first window id
    ' found, or Nothing.
    Do
      Dim found = FindWindow(title)
      If found IsNot Nothing Then Return found
      Threading.Thread.Sleep(200)
    Loop While watch.Elapsed.TotalSeconds < seconds
    Return Nothing
  End Function

  Private Shared Function FindWindow(title As String) As String
    Dim search = Process.Start(New ProcessStartInfo("xdotool", "search --onlyvisible --name """ & title & """") With {
      .UseShellExecute = False, .RedirectStandardOutput = True})
    ' Output is read to the end before waiting, so a full pipe cannot stall xdotool; each line
    ' holds one window id.
    Dim found = search.StandardOutput.ReadToEnd().Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    search.WaitForExit()
    Return found.FirstOrDefault()
  End Function
End Class
