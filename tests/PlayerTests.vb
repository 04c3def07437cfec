Imports System.Reflection
Imports WMPAudioPlayer1
Imports WMPLib

''' <summary>
''' The player's jobs, driven through frmPlayer's own controls and handlers as clicks, scrolls and
''' mouse moves would, on the stand-in for Windows Media Player. long.mp3 lasts 3.2 s, short.mp3 0.8 s.
''' </summary>
Public Class PlayerTests

    ' The form's Music folder, C:\Users\<name>\Music\, as Mono maps it below the working directory.
    Private Const MusicFolder As String = "C:/Users/Music/"

    ''' <summary>
    ''' Runs once, before the first test uses the class. It copies both mp3 files from the working
    ''' directory into MusicFolder, which the form loads songs from. Overwrite is True so a second
    ''' run does not fail on files already there, and CreateDirectory does nothing when the folder
    ''' exists.
    ''' </summary>
    Shared Sub New()
        IO.Directory.CreateDirectory(MusicFolder)
        For Each song As String In {"long.mp3", "short.mp3"}
            IO.File.Copy(song, MusicFolder & song, True)
        Next
    End Sub

    ''' <summary>
    ''' Showing the form creates its handles so its event handlers and timer can run. Only the names
    ''' go into the list, without paths, the same way Open adds them. No song is loaded until a test
    ''' calls Choose, and Play_WithNothingLoadedLeavesTheTimerOff relies on that.
    ''' </summary>
    Private Shared Function NewPlayer(ByVal ParamArray songs() As String) As frmPlayer
        Dim player As New frmPlayer()
        player.Show()
        player.lstFiles.Items.AddRange(songs)
        Return player
    End Function

    ''' <summary>Calls a control's protected On... method, as the matching user action does.</summary>
    Private Shared Sub Raise(ByVal target As Control, ByVal onEvent As String)
        ' GetMethod looks the protected method up on the runtime type with NonPublic and Instance,
        ' and this finds the inherited On... methods of Control. A wrong name makes GetMethod
        ' return Nothing, so the Invoke call throws. Every handler raised this way takes a plain
        ' EventArgs.
        target.GetType().GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex does not raise Click, so Click is raised as well, the way a real mouse
    ''' click both selects the item and clicks the list.
    ''' </summary>
    Private Shared Sub Choose(ByVal player As frmPlayer, ByVal index As Integer)
        player.lstFiles.SelectedIndex = index
        Raise(player.lstFiles, "OnClick")
    End Sub

    ''' <summary>
    ''' Application.DoEvents pumps this thread's messages so the form's Windows Forms timer can tick
    ''' between checks. The condition is checked again after the loop, so a timeout returns False.
    ''' Passing Function() False turns this into a plain wait of the given number of seconds that
    ''' keeps the form running.
    ''' </summary>
    Private Shared Function WaitUntil(ByVal condition As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until condition() OrElse clock.Elapsed.TotalSeconds > seconds
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return condition()
    End Function

    ''' <summary>Runs action while a Timer closes the first other form that opens, which is returned.</summary>
    Private Shared Function CloseNextDialog(ByVal action As Action, ByVal answer As Action(Of Form)) As Form
        Dim dialog As Form = Nothing
        ' This is a Windows Forms Timer, so its Tick runs on this thread's message loop. While
        ' action() is blocked in a modal dialog, that dialog's own loop keeps pumping messages and
        ' the timer still ticks.
        Dim watch As New Timer With {.Interval = 100}
        AddHandler watch.Tick, Sub()
                                   ' The first tick that finds an open form other than the player
                                   ' stops the timer and passes that form to answer. If action
                                   ' returns without opening any form, dialog stays Nothing and
                                   ' the function returns Nothing.
                                   dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not TypeOf f Is frmPlayer)
                                   If dialog Is Nothing Then Exit Sub
                                   watch.Stop()
                                   answer(dialog)
                               End Sub
        watch.Start()
        action()
        watch.Dispose()
        Return dialog
    End Function

    <Fact>
    Public Sub Start_ShowsVolumeAndCenteredBalanceWithMemoHidden()
        Using player As frmPlayer = NewPlayer()
            Assert.False(player.txtMemo.Visible)
            Assert.Equal("Volume is at 50 %", player.lblVolume.Text)
            Assert.Equal("Balance is Centered at 0", player.lblBalance.Text)
            Assert.Equal(0, player.axWMP.settings.balance)
        End Using
    End Sub

    <Fact>
    Public Sub Open_AddsEachChosenFileNameWithoutItsPath()
        Using player As frmPlayer = NewPlayer()
            CloseNextDialog(AddressOf player.btnOpen.PerformClick,
                            Sub(dialog)
                                ' The file-name box is the ComboBox whose text is still empty. It
                                ' gets two quoted full paths separated by a space, which chooses
                                ' both files in one go before Open is clicked.
                                dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = """" & MusicFolder & "long.mp3"" """ & MusicFolder & "short.mp3"""
                                dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                            End Sub)
            Assert.Equal({"long.mp3", "short.mp3"}, player.lstFiles.Items.Cast(Of String)())
            Assert.Equal("Audio Files (*.mp3)|*.mp3", player.ofd.Filter)
            Assert.True(player.ofd.Multiselect)
            ' The expected folder is built from the form's own GetUserName, so the check does not
            ' depend on which account runs the tests.
            Assert.Equal("C:\Users\" & player.GetUserName() & "\Music\", player.ofd.InitialDirectory)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseSong_LoadsItFromTheMusicFolderAndPlaysIt()
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 1)
            ' The URL is the Music folder path plus the chosen list item. A duration above 0 shows
            ' the file was really read from that path.
            Assert.Equal("C:\Users\" & player.GetUserName() & "\Music\short.mp3", player.axWMP.URL)
            Assert.True(player.axWMP.currentMedia.duration > 0)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseSong_AClickOnTheEmptyListLoadsNothing()
        Using player As frmPlayer = NewPlayer()
            ' Nothing has been selected, so SelectedIndex is -1, and the URL is expected to stay
            ' empty.
            Raise(player.lstFiles, "OnClick")
            Assert.Equal("", player.axWMP.URL)
        End Using
    End Sub

    <Fact>
    Public Sub Play_StartsFromTheBarsPlaceAndRunsTheTimer()
        Using player As frmPlayer = NewPlayer("long.mp3")
            Choose(player, 0)
            player.btnStop.PerformClick()
            ' The bar runs from 0 to 100 as a percentage of the song. With long.mp3 at 3.2 s, 50
            ' means 1.6 s. The range therefore allows 1.6 to 1.7 s to cover the time between the
            ' click and the read.
            player.playBar.Value = 50
            player.btnPlay.PerformClick()
            Dim half As Double = player.axWMP.currentMedia.duration / 2
            Assert.InRange(player.axWMP.Ctlcontrols.currentPosition, half, half + 0.1)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
            Assert.True(player.timerDuration.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Play_WithNothingLoadedLeavesTheTimerOff()
        Using player As frmPlayer = NewPlayer("long.mp3")
            ' No song was chosen, so Play has no media to start and currentMedia stays Nothing.
            player.btnPlay.PerformClick()
            Assert.False(player.timerDuration.Enabled)
            Assert.Null(player.axWMP.currentMedia)
        End Using
    End Sub

    <Fact>
    Public Sub PauseThenPlay_ContinuesWhereItWasPaused()
        Using player As frmPlayer = NewPlayer("long.mp3")
            Choose(player, 0)
            player.btnPlay.PerformClick()
            ' A bar value of 30 percent is about 0.96 s into the 3.2 s song, which is well inside
            ' the 2 s wait.
            Assert.True(WaitUntil(Function() player.playBar.Value >= 30, 2))
            player.btnPause.PerformClick()
            Dim paused As Double = player.axWMP.Ctlcontrols.currentPosition
            Assert.Equal(WMPPlayState.wmppsPaused, player.axWMP.playState)
            Assert.False(player.timerDuration.Enabled)

            player.btnPlay.PerformClick()
            ' Play goes on from the bar, which the timer last set up to one tick before the pause.
            Assert.InRange(player.axWMP.Ctlcontrols.currentPosition, paused - 0.2, paused + 0.05)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
        End Using
    End Sub

    <Fact>
    Public Sub Stop_ResetsBothTimesAndTheBar()
        Using player As frmPlayer = NewPlayer("long.mp3")
            Choose(player, 0)
            player.btnPlay.PerformClick()
            ' Waits until the timer has moved the bar at least once, so Stop has a bar and labels
            ' to reset.
            Assert.True(WaitUntil(Function() player.playBar.Value > 0, 2))
            player.btnStop.PerformClick()
            Assert.Equal(WMPPlayState.wmppsStopped, player.axWMP.playState)
            Assert.Equal("00:00", player.lblTime.Text)
            Assert.Equal("00:00", player.lblDuration.Text)
            Assert.Equal(0, player.playBar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Timer_ShowsPercentPlayedElapsedAndRemaining()
        Using player As frmPlayer = NewPlayer("long.mp3")
            Choose(player, 0)
            player.btnPlay.PerformClick()
            ' The label reads "00:01" once at least one whole second has played.
            Assert.True(WaitUntil(Function() player.lblTime.Text = "00:01", 2))
            ' The media holds still while the timer goes on, so its next tick shows this position.
            player.axWMP.Ctlcontrols.pause()
            Dim position As Double = player.axWMP.Ctlcontrols.currentPosition
            Dim duration As Double = player.axWMP.currentMedia.duration
            ' Gives the running timer time to tick at least once more, which it does while the
            ' media is paused.
            WaitUntil(Function() False, 0.25)
            ' Worked example: a position of 1.02 s of 3.2 s gives 1.02 * 100 / 3.2 = 31.875, which
            ' CInt rounds to 32. The remaining time, Int(3.2 - 1.02) = 2, shows as "00:02". The
            ' "00:0" prefix only fits because less than ten seconds remain.
            Assert.Equal(CInt(position * 100 / duration), player.playBar.Value)
            Assert.Equal("00:01", player.lblTime.Text)
            Assert.Equal("00:0" & Int(duration - position), player.lblDuration.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SongEnd_SelectsAndPlaysTheNextSong()
        ' short.mp3 comes first and lasts 0.8 s, so the next song must start well within the 2 s
        ' wait.
        Using player As frmPlayer = NewPlayer("short.mp3", "long.mp3")
            Choose(player, 0)
            player.btnPlay.PerformClick()
            Assert.True(WaitUntil(Function() player.axWMP.URL.EndsWith("long.mp3"), 2))
            Assert.Equal(1, player.lstFiles.SelectedIndex)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
            Assert.True(player.timerDuration.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SongEnd_OnTheLastSongEndsPlayback()
        ' The chosen song is the last one in the list, so when it ends there is no next song to
        ' move to.
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 1)
            player.btnPlay.PerformClick()
            Assert.True(WaitUntil(Function() Not player.timerDuration.Enabled, 2))
            Assert.Equal(WMPPlayState.wmppsStopped, player.axWMP.playState)
            Assert.EndsWith("short.mp3", player.axWMP.URL)
            Assert.Equal(0, player.playBar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Repeat_PlaysTheLastSongAgain()
        Using player As frmPlayer = NewPlayer("short.mp3")
            player.chkRepeat.Checked = True
            Choose(player, 0)
            player.btnPlay.PerformClick()
            ' Waits 0.8 + 0.4 = 1.2 s, which is past the song's end, before checking that the same
            ' song is playing again.
            WaitUntil(Function() False, player.axWMP.currentMedia.duration + 0.4)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
            Assert.True(player.timerDuration.Enabled)
            Assert.EndsWith("short.mp3", player.axWMP.URL)
        End Using
    End Sub

    <Fact>
    Public Sub Skip_PlaysTheNextSong()
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 0)
            ' The song is still playing after Choose, so Skip is expected to move the selection
            ' down to the next item.
            player.btnSkip.PerformClick()
            Assert.Equal(1, player.lstFiles.SelectedIndex)
            Assert.EndsWith("short.mp3", player.axWMP.URL)
            Assert.Equal(WMPPlayState.wmppsPlaying, player.axWMP.playState)
        End Using
    End Sub

    <Fact>
    Public Sub Skip_WhileStoppedDoesNothing()
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 0)
            ' After Stop, Skip is expected to leave the selection, the URL and the state as they
            ' were.
            player.btnStop.PerformClick()
            player.btnSkip.PerformClick()
            Assert.Equal(0, player.lstFiles.SelectedIndex)
            Assert.EndsWith("long.mp3", player.axWMP.URL)
            Assert.Equal(WMPPlayState.wmppsStopped, player.axWMP.playState)
        End Using
    End Sub

    <Fact>
    Public Sub Remove_StopsAndTakesTheSelectedSongOffTheList()
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 0)
            player.btnRemove.PerformClick()
            ' Selecting the song left does not play the removed one again.
            Assert.Equal(WMPPlayState.wmppsStopped, player.axWMP.playState)
            Assert.Equal({"short.mp3"}, player.lstFiles.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub Remove_WithNoneSelectedStopsAndRemovesNone()
        Using player As frmPlayer = NewPlayer("long.mp3", "short.mp3")
            Choose(player, 0)
            ' ClearSelected sets SelectedIndex to -1 without raising Click, so the song that was
            ' loaded is not changed.
            player.lstFiles.ClearSelected()
            player.btnRemove.PerformClick()
            Assert.Equal(WMPPlayState.wmppsStopped, player.axWMP.playState)
            Assert.Equal(2, player.lstFiles.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Volume_SetsThePlayerAndTheLabel()
        Using player As frmPlayer = NewPlayer()
            ' Setting Value does not raise Scroll, so Scroll is raised to run the form's handler.
            player.tbVolume.Value = 80
            Raise(player.tbVolume, "OnScroll")
            Assert.Equal(80, player.axWMP.settings.volume)
            Assert.Equal("Volume is at 80 %", player.lblVolume.Text)
        End Using
    End Sub

    <Theory>
    <InlineData(-30, "Balance is Left at -30")>
    <InlineData(40, "Balance is Right at 40")>
    Public Sub Balance_SetsThePlayerAndNamesTheSide(ByVal balance As Integer, ByVal label As String)
        Using player As frmPlayer = NewPlayer()
            ' A negative value is expected to name Left and a positive value Right. The player's
            ' balance is expected to be given the same number.
            player.tbBalance.Value = balance
            Raise(player.tbBalance, "OnScroll")
            Assert.Equal(balance, player.axWMP.settings.balance)
            Assert.Equal(label, player.lblBalance.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Seek_MovesToThatFractionOfTheSong()
        Using player As frmPlayer = NewPlayer("long.mp3")
            Choose(player, 0)
            ' Pausing holds the position still, so the seek result can be read without playback
            ' moving it on.
            player.btnPause.PerformClick()
            player.playBar.Value = 50
            Raise(player.playBar, "OnScroll")
            ' The position is rounded to whole seconds.
            Dim half As Double = player.axWMP.currentMedia.duration / 2
            ' Half of 3.2 s is 1.6 s, and rounding to whole seconds can move it by up to 0.5 s
            ' either way.
            Assert.InRange(player.axWMP.Ctlcontrols.currentPosition, half - 0.5, half + 0.5)
        End Using
    End Sub

    <Fact>
    Public Sub Seek_OnAZeroLengthSongPutsTheBarBackToZero()
        ' missing.mp3 is not in the Music folder, so ReadDuration catches the failure and the
        ' media gets a duration of 0.
        Using player As frmPlayer = NewPlayer("missing.mp3")
            Choose(player, 0)
            player.playBar.Value = 50
            Raise(player.playBar, "OnScroll")
            Assert.Equal(0, player.playBar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Seek_WithNothingLoadedShowsTheErrorInAMessageBox()
        Using player As frmPlayer = NewPlayer("long.mp3")
            player.playBar.Value = 50
            ' No song is loaded here. The test only needs some other form to appear, and closing
            ' it lets the scroll handler return.
            Dim shown As Form = CloseNextDialog(Sub() Raise(player.playBar, "OnScroll"), Sub(box) box.Close())
            Assert.NotNull(shown)
        End Using
    End Sub

    <Fact>
    Public Sub Help_ShowsEachTextOnEnterAndHidesItOnLeave()
        Using player As frmPlayer = NewPlayer()
            ' Each help text is checked only by its first line, and the texts are used exactly as
            ' the form shows them.
            Dim firstLines As New Dictionary(Of Control, String) From {
                {player.btnPlay, "Plays your mp3"}, {player.btnOpen, "Opens your Misic"},
                {player.btnPause, "Pauses the current"}, {player.btnStop, "Stops the current"},
                {player.btnRemove, "Removes the current"}, {player.btnSkip, "Moves to the next"},
                {player.btnClose, "Closes this app-"}, {player.chkRepeat, "Repeats the current"}}
            For Each pair As KeyValuePair(Of Control, String) In firstLines
                Raise(pair.Key, "OnMouseEnter")
                Assert.True(player.txtMemo.Visible)
                Assert.Equal(pair.Value, player.txtMemo.Lines(0))
                ' Leave is expected to hide the memo and clear its text, so each control in the
                ' loop starts from the same empty state.
                Raise(pair.Key, "OnMouseLeave")
                Assert.False(player.txtMemo.Visible)
                Assert.Equal("", player.txtMemo.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Close_EndsTheApplication()
        ' The program's own start, run on a thread of its own until its message loop ends.
        Dim program As New Threading.Thread(Sub() GetType(frmPlayer).Assembly.EntryPoint.Invoke(Nothing, Nothing))
        program.Start()
        Dim player As frmPlayer = Nothing
        ' BeginInvoke needs a window handle, so the wait is for the form to exist and have its
        ' handle created, not just for it to appear in OpenForms.
        Assert.True(WaitUntil(Function()
                                  player = Application.OpenForms.OfType(Of frmPlayer)().FirstOrDefault()
                                  Return player IsNot Nothing AndAlso player.IsHandleCreated
                              End Function, 5))
        ' BeginInvoke runs the click on the program's thread, which owns the form's controls,
        ' instead of on the test's thread.
        player.BeginInvoke(New Action(AddressOf player.btnClose.PerformClick))
        ' Join returns False if the program's thread has not ended within 5000 ms.
        Assert.True(program.Join(5000))
        Assert.True(player.IsDisposed)
    End Sub

End Class
