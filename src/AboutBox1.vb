''' <summary>
''' Runs a hidden form whose timer reads the clock through GetSystemTime from CoreDll.dll into the
''' SYSTEMTIME layout declared here, and shows joke message boxes. On each Timer1 tick it first
''' checks for the lunch hours, showing that notice once per run. Otherwise it rolls a one-in-240
''' chance to bring the app forward and show one of ten random fake warnings. The eight UShort
''' fields follow the native SYSTEMTIME order, which the ByRef call fills in place.
''' </summary>
Public Structure SYSTEMTIME
  Public wYear As UShort
  Public wMonth As UShort
  Public wDayOfWeek As UShort
  Public wDay As UShort
  Public wHour As UShort
  Public wMinute As UShort
  Public wSecond As UShort
  Public wMilliseconds As UShort
End Structure

Public NotInheritable Class AboutBox1
  Inherits Form
  ''' <summary>
  ''' GetSystemTime fills the structure with UTC rather than local time, so every hour check below
  ''' is in UTC.
  ''' </summary>
  Public Declare Function GetSystemTime Lib "CoreDll.dll" (ByRef lpSystemTime As SYSTEMTIME) As UInt32
  ''' <summary>
  ''' Set on the first lunch notice and never cleared, so that notice appears at most once per run.
  ''' </summary>
  Private Lunchcheck As Boolean = False

  <STAThread()> _
  Public Shared Sub Main()
    Application.Run(My.Forms.AboutBox1)
  End Sub
  Public Sub GetTime()
    Dim currentTime As New SYSTEMTIME()
    GetSystemTime(currentTime)
    ' The hour is shown unpadded and the minute padded to two digits, so 9 hours 5 minutes shows
    ' as 9:05.
    MsgBox("Current Time: " & currentTime.wHour.ToString & ":" & currentTime.wMinute.ToString("00"))
  End Sub
  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Dim Outputvar As MsgBoxResult
    Dim currentTime As New SYSTEMTIME()
    GetSystemTime(currentTime)

    ' A wHour of 11 or 12 covers 11:00 through 12:59 UTC, and Exit Sub skips the random roll on
    ' that tick.
    If currentTime.wHour >= 11 And currentTime.wHour <= 12 And Lunchcheck = False Then
      Lunchcheck = True
      MsgBox("Your stomach is nearly empty. Please install more food.", MsgBoxStyle.Information, "WARNING: Low Resources")
      Exit Sub
    End If

    ' Rnd() returns a value in [0,1), so Int(240 * Rnd() + 1) ranges over 1 to 240 and equals 1
    ' with a chance of 1 in 240 per tick.
    If Int((240) * Rnd() + 1) = 1 Then
      AppActivate(My.Application.Info.AssemblyName)
      ' The same formula with 10 gives 1 to 10, one value for each Case below, each equally
      ' likely.
      Select Case Int((10) * Rnd() + 1)
        Case 1
          Beep()
          Outputvar = MsgBox("Windows has detected that your cursor has moved. Please restart windows for the changes to take effect.", MsgBoxStyle.AbortRetryIgnore, "WARNING:")
        Case 2
          Beep()
          Outputvar = MsgBox("A possible fabrication error has been detected. Please check your memory for possible damage.", MsgBoxStyle.Information, "FABRICATION ERROR:")
        Case 3
          Beep()
          Outputvar = MsgBox("Ebay have invited you to an auction. Will you accept this invitation?", MsgBoxStyle.YesNo, "MEETING REQUEST:")
        Case 4
          Beep()
          Outputvar = MsgBox("No unexpected error has occured. Please consult your system administrator to reinstall unexpected errors.", MsgBoxStyle.Critical, "UNEXPECTED ERROR FAILURE:")
        Case 5
          Beep()
          Outputvar = MsgBox("Invitation from Joshua..." & vbCrLf & "Would you like to play a game?", MsgBoxStyle.YesNo, "Falkens Maze")
        Case 6
          Beep()
          Outputvar = MsgBox("Your keyboard is suffering from possible biological contamination. Have you washed your hands today?", MsgBoxStyle.OkOnly, "POSSIBLE VIRUS DETECTED")
        Case 7
          Beep()
          Outputvar = MsgBox("Your system is low on memory. Please rectify this by.. erm... oh, I've forgotten already.", MsgBoxStyle.Critical, "WARNING: MEMORY SHORT")
        Case 8
          Beep()
          Outputvar = MsgBox("An unexpected noise has been detected. Please be quiet in future.", MsgBoxStyle.Information, "NOISE WARNING:")
        Case 9
          Beep()
          Outputvar = MsgBox("Please run scan disk to check for anomalies with your frisebee.", MsgBoxStyle.Exclamation, "FRISBEE ERROR")
        Case 10
          Beep()
          Outputvar = MsgBox("A possible qualification error has been detected. Are you daft enough to want to click these buttons?", MsgBoxStyle.YesNo, "QUALIFICATION ERROR")
      End Select

    End If
  End Sub

  Private Sub AboutBox1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Hides the form as it loads, so the timer runs without a visible window.
    Me.Visible = False
  End Sub
End Class
