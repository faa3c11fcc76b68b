''' <summary>
''' Runs a band scope from a timer: each tick either queues commands that tune the radio to the
''' current slot and request a signal reading, or, once Manager.RSSIval is flagged through its Tag,
''' stores that reading in SAdisplay, moves to the next slot and repaints. Slots are spread evenly
''' across Span around CenterFreq or, in channel mode, are the radio's stored channels.
''' Display_Paint draws each slot as a bar for its latest level and a red line for its peak, and
''' records each bar's X so that a click can move the marker. Button1 toggles Running, and ExitSA
''' stops the timer and restores the radio's frequency.
''' </summary>
Public Class Spectrum


  ''' <summary>
  ''' One slot of the sweep; Requesed is True while a reading has been asked for but not yet
  ''' received, and Xposition is the bar's pixel column written by Display_Paint.
  ''' </summary>
  Public Structure SAdata
    Dim Frequency As Double
    Dim MinRead As Single
    Dim MaxRead As Single
    Dim LastRead As Single
    Dim Requesed As Boolean
    Dim Xposition As Integer
  End Structure

  ''' <summary>
  ''' Watchdog limit in nominal milliseconds: SpecAnTimer grows by the 3 ms timer interval each
  ''' tick, so a slot is skipped after 34 ticks with no reply (34 × 3 = 102 &gt; 100).
  ''' </summary>
  Private Const MAX_RQ_WAIT As Integer = 100
  Private Const MAX_SA_READINGS As Integer = 50
  ''' <summary>
  ''' Holds 51 entries, indices 0 to 50, so loops that run To MAX_SA_READINGS stay in range, and
  ''' NumberOfFreq (at most 50) uses only 0 to 49.
  ''' </summary>
  Dim SAdisplay(MAX_SA_READINGS) As SAdata

  Dim Running As Boolean
  Dim CurrentReadingIndex As Integer
  Dim SpecAnTimer As Single
  Dim MaxAmplitued As Single
  Dim MinAmplitude As Single
  ''' <summary>
  ''' Index of the slot whose frequency and level MarkerLabel shows; Display_MouseClick sets it.
  ''' </summary>
  Dim Marker As Integer

  Private Sub Spectrum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ExitSA()
  End Sub

  Private Sub Spectrum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus


  End Sub


  Private Sub Spectrum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    If ConnectedInCommandMode Then

      Running = True
    Else
      Running = False

    End If
    Running = False
    ' Any centre below 100 is replaced by 460.000 before the first sweep.
    If Val(CenterFreq.Text) < 100 Then

      CenterFreq.Text = "460.000"
    End If
    MaxAmplitued = -50
    MinAmplitude = -130
    ' The timer runs from load, but while Running is False each tick only resets the watchdog and
    ' shows Start.
    SAtimer.Enabled = True
    Marker = 0
    For I As Short = 0 To MAX_SA_READINGS

      SAdisplay(I).LastRead = MinAmplitude
      SAdisplay(I).MaxRead = MinAmplitude
      SAdisplay(I).MinRead = MinAmplitude
    Next
  End Sub


  ''' <summary>
  ''' Puts every level back to the bottom of the scale, so both traces fall to the floor until fresh
  ''' readings arrive.
  ''' </summary>
  Public Sub ResetSA()
    For I As Short = 0 To MAX_SA_READINGS

      SAdisplay(I).LastRead = MinAmplitude
      SAdisplay(I).MaxRead = MinAmplitude
      SAdisplay(I).MinRead = MinAmplitude
    Next

  End Sub

  Private Sub Display_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Display.MouseClick
    Dim X As Integer
    Dim MarkButtonX As Integer
    Dim MarkButtonY As Integer
    MarkButtonX = e.Location.X
    MarkButtonY = e.Location.Y

    ' Nearest-bar search over the active slots using the Xposition values stored by the last
    ' paint; the strict < keeps the lower index on a tie.
    Dim Index As Integer = -1
    Dim smallest As Integer = 9999
    Dim T As Integer = NumberOfFreq.Value - 1
    For X = 0 To T

      If Math.Abs(SAdisplay(X).Xposition - e.Location.X) < smallest Then
        Index = X
        smallest = Math.Abs(SAdisplay(X).Xposition - e.Location.X)
      End If

    Next

    If Index >= 0 Then
      Marker = Index

    End If
  End Sub

  Private Sub Display_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Display.Paint
    Dim Xaxis As Integer
    Dim P2p As Integer
    Dim YLines As Integer
    Dim XplotInitial As Integer
    Dim BarPen As Pen = New Pen(Color.Blue, 5)
    Dim GridPen As Pen = New Pen(Color.Yellow, 1)
    Dim MaxPen As Pen = New Pen(Color.Red, 2)
    Dim MarkPen As Pen = New Pen(Color.Black, 3)
    Dim Drawpad As Graphics = e.Graphics
    Dim P1, P2 As Point
    Dim DivAmplitude As Single
    Dim FreqPerPixel As Single
    P1 = New Point(10, 10)
    P2 = New Point(100, 10)

    Dim mark As Rectangle = New Rectangle(-3, 0, 6, 6)

    Select Case NumberOfFreq.Value
      Case Is < 4
        BarPen.Width = 10
      Case Is < 20
        BarPen.Width = 6
      Case Else
        BarPen.Width = 4

    End Select
    DivAmplitude = MaxAmplitued - MinAmplitude
    ' Val stops at the letters, so the labels give -50 and -130, which is 8 divisions of 10 dB;
    ' with a 163-pixel panel that is 163/8, stored as 20 pixels per grid line.
    YLines = Display.Height / ((Val(MaxLabel.Text) - Val(MinLabel.Text)) / 10)
    VertScale.Text = Str(10) + "dB/"
    P2p = Display.Width / NumberOfFreq.Value
    ' kHz per pixel: a 100 kHz span on the 259-pixel panel gives 100/251, about 0.398.
    FreqPerPixel = Span.Value / (Display.Width - 8)
    ' Vertical grid lines every tenth of the width, which is why KHZperDiv shows Span/10.
    XplotInitial = Display.Width / 10

    P1.X = 0
    P2.X = Display.Width
    P2.Y = 0
    While P2.Y < Display.Height

      P2.Y = P2.Y + YLines
      P1.Y = P2.Y
      Drawpad.DrawLine(GridPen, P1, P2)
    End While
    P1.Y = 0
    P2.Y = Display.Height
    P2.X = 0
    While P2.X < Display.Width

      P2.X = P2.X + XplotInitial
      P1.X = P2.X
      Drawpad.DrawLine(GridPen, P1, P2)
    End While

    For Xaxis = 0 To NumberOfFreq.Value - 1

      P1.Y = Display.Height - 1
      Try
        If Channelized.Checked Then 'channelized

          P1.X = Xaxis / NumberOfFreq.Value * Display.Width

        Else

          ' Offsets the bar from the panel centre by its distance from CenterFreq, converted from
          ' MHz to kHz and then to pixels; with span 100 and 7 slots, 459.950 MHz is -50 kHz,
          ' about 126 pixels left of centre.
          P1.X = Int(((SAdisplay(Xaxis).Frequency - Val(CenterFreq.Text)) * 1000) / FreqPerPixel) + (Display.Width / 2)

        End If

      Catch ex As Exception

      End Try

      P2.X = P1.X
      ' Maps level to Y linearly: MinAmplitude (-130) lands on the bottom edge, MaxAmplitued (-50)
      ' on the top edge, and -90 at half height.
      P2.Y = Display.Height + ((Display.Height * (MinAmplitude - SAdisplay(Xaxis).LastRead)) / DivAmplitude)
      Drawpad.DrawLine(BarPen, P1, P2)
      ' Saved so Display_MouseClick can find the bar nearest a click.
      SAdisplay(Xaxis).Xposition = P2.X

      If Xaxis = Marker Then

        ' The marker is a short black horizontal tick 10 pixels wide at the top of the marked bar.
        mark.X = P2.X
        mark.Y = P2.Y

        Try

          MarkerLabel.Text = Format(SAdisplay(Xaxis).Frequency, "##0.000MHz") + " (" + Format(SAdisplay(Xaxis).LastRead, "##0.0") + "dBm)"
          P1 = P2
          P1.X = P1.X - 5
          P2.X = P2.X + 5
          Drawpad.DrawLine(MarkPen, P1, P2)
        Catch ex As Exception

          MarkerLabel.Text = "?"
        End Try


      End If


    Next

    ' Second pass draws the peak-hold line in red over the blue bars, using the same X computation
    ' so each sits inside its bar.
    For Xaxis = 0 To NumberOfFreq.Value - 1

      P1.Y = Display.Height - 1
      Try
        If Channelized.Checked Then 'channelized

          P1.X = Xaxis / NumberOfFreq.Value * Display.Width

        Else

          P1.X = Int(((SAdisplay(Xaxis).Frequency - Val(CenterFreq.Text)) * 1000) / FreqPerPixel) + (Display.Width / 2)

        End If

      Catch ex As Exception

      End Try

      P2.X = P1.X
      P2.Y = Display.Height + ((Display.Height * (MinAmplitude - SAdisplay(Xaxis).MaxRead)) / DivAmplitude)
      Try
        Drawpad.DrawLine(MaxPen, P1, P2)
      Catch ex As Exception

      End Try

    Next

    If Channelized.Checked Then

      ' if channelized then display in "channels


      KHZperDiv.Text = "Channels"
      KHZperFreq.Text = "Channels"
    Else
      KHZperDiv.Text = Format((Span.Value / 10), "##0.#") + "kHz/div"
      ' With span 100 and 7 slots this shows 10kHz/div and 14.3kHz per freq.
      KHZperFreq.Text = Format((Span.Value / NumberOfFreq.Value), "##0.#") + "kHz per freq."
    End If

    BarPen.Dispose()
    GridPen.Dispose()
    MaxPen.Dispose()
    MarkPen.Dispose()
  End Sub

  Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Display.Refresh()
  End Sub

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    ' Each press restarts the sweep at slot 0 and clears the reply flag and watchdog before
    ' Running is toggled.
    SAdisplay(CurrentReadingIndex).Requesed = False
    CurrentReadingIndex = 0
    Manager.RSSIval.Tag = False
    SpecAnTimer = 0

    If Not Running Then
      Button1.Text = "Stop"
      Running = True
      SAtimer.Enabled = True


    Else
      Button1.Text = "Start"

      Running = False
      SAtimer.Enabled = False

    End If
  End Sub


  Private Sub SAtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SAtimer.Tick

    Dim MyCommand As String
    Dim FreqStep As Single
    SpecAnTimer = SpecAnTimer + SAtimer.Interval
    SAstatus.Text = Str(CurrentReadingIndex)
    Try
      ' Step between slots in MHz: span 100 kHz over 7 slots gives 100/6000, about 0.0167 MHz;
      ' with one slot the division by zero throws and the step becomes 0, so the single slot sits
      ' on the centre.
      FreqStep = Span.Value / (1000 * (NumberOfFreq.Value - 1))
    Catch ex As Exception

      FreqStep = 0

    End Try

    If Running Then

      Button1.Text = "Stop"
      ' Request phase: runs once per slot, because Requesed blocks a repeat until the slot is
      ' answered or times out.
      If SAdisplay(CurrentReadingIndex).Requesed = False Then

        If Channelized.Checked Then

          NumberOfFreq.Value = 6 'this forces up to 6 frequencies if in "channelized" but does not force frequencies if not in channalized 
          ' Selects stored channel CurrentReadingIndex + 1, so slot 0 is channel 1; the frequency
          ' field holds the channel number until the reading arrives.
          PutInCommandQueue("ATHP", CurrentReadingIndex.ToString + 1)
          PutInCommandQueue("ATFR", "")
          SAdisplay(CurrentReadingIndex).Frequency = CurrentReadingIndex + 1
        Else


          ' Centres the slots on CenterFreq: with 460.000, step 0.0167 and 7 slots, slot 0 is 460
          ' - 3 × 0.0167 = 459.950 and slot 6 is 460.050.
          SAdisplay(CurrentReadingIndex).Frequency = Val(CenterFreq.Text) + (FreqStep * (CurrentReadingIndex - ((NumberOfFreq.Value - 1) / 2)))
          MyCommand = Format(SAdisplay(CurrentReadingIndex).Frequency, "##0.000")
          PutInCommandQueue("ATFR", MyCommand)
        End If

        PutInCommandQueue("ATRQ", "")
        SAdisplay(CurrentReadingIndex).Requesed = True
        Manager.RSSIval.Tag = False
        SpecAnTimer = 0

      End If


      ' Reply phase: a True Tag means a reading has arrived since the request cleared it.
      If Manager.RSSIval.Tag = True Then
        Try


          SAdisplay(CurrentReadingIndex).LastRead = Val(Manager.RSSIval.Text)
        Catch ex As Exception
          SAdisplay(CurrentReadingIndex).LastRead = -127

        End Try
        ' Peak hold keeps the highest level seen for this slot until ResetSA.
        If SAdisplay(CurrentReadingIndex).MaxRead < SAdisplay(CurrentReadingIndex).LastRead Then
          SAdisplay(CurrentReadingIndex).MaxRead = SAdisplay(CurrentReadingIndex).LastRead

        End If

        If Channelized.Checked Then


          ' In channel mode the slot's frequency is replaced by the radio's reported receive
          ' frequency, converted from Hz to MHz.
          SAdisplay(CurrentReadingIndex).Frequency = LastRXfreq / 1000000

        End If
        If DiskLogCheck.Checked Then
          FileLabel.Text = LogFilePath + LogFileName
          SaveSpectrumData(LogFileName, SAdisplay(CurrentReadingIndex), CurrentReadingIndex)

        Else
          FileLabel.Text = ""
        End If
        SAdisplay(CurrentReadingIndex).Requesed = False


        CurrentReadingIndex = CurrentReadingIndex + 1
        SpecAnTimer = 0 'reset the watchdog counter
        Display.Refresh()
      End If

      ' Timeout: after MAX_RQ_WAIT the slot keeps its previous reading and the sweep moves on.
      If SpecAnTimer > MAX_RQ_WAIT Then

        SAdisplay(CurrentReadingIndex).Requesed = False


        CurrentReadingIndex = CurrentReadingIndex + 1
        SpecAnTimer = 0 'reset the watchdog counter

        Display.Refresh()

      End If


    Else

      SpecAnTimer = 0
      Button1.Text = "Start"
    End If


    ' Wraps to slot 0 after the last active slot and clears its flag so the next tick requests it
    ' again.
    If CurrentReadingIndex >= NumberOfFreq.Value Then
      CurrentReadingIndex = 0
      SAdisplay(CurrentReadingIndex).Requesed = False

    End If

  End Sub
  Private Sub SaveSpectrumData(ByVal Fname As String, ByRef Reading As SAdata, ByVal I As Integer)
    Dim MyReading As String

    Try
      If My.Computer.FileSystem.DirectoryExists(LogFilePath) = False Then
        My.Computer.FileSystem.CreateDirectory(LogFilePath)
      End If
      ' Closing file number 16 first makes sure it is free before it is reopened for appending.
      FileClose(16)
      FileOpen(16, LogFilePath + LogFileName, OpenMode.Append)
      MyReading = Now.ToString

      ' Appends one line per reading: timestamp, slot number counting from 1, frequency in MHz and
      ' level.
      MyReading = MyReading + ", " + (I + 1).ToString + ", " + CStr(Reading.Frequency) + ", " + CStr(Reading.LastRead)
      PrintLine(16, MyReading)

    Catch ex As Exception
      FileLabel.Text = ex.Message

    End Try
    ' Runs even after a failed write, so file 16 is never left open.
    FileClose(16)
  End Sub

  Private Sub ResetMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetMax.Click
    ResetSA()

  End Sub


  Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
    ExitSA()

  End Sub

  Public Sub ExitSA()
    Manager.RestoreFrequency()
    SAtimer.Enabled = False
    ' Hides rather than closes, so the form and its readings remain for the next time it is shown.
    Hide()

  End Sub

  Private Sub Spectrum_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown


  End Sub

  Private Sub DiskLogCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiskLogCheck.CheckedChanged


  End Sub

End Class
