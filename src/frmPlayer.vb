' A form-based MP3 player that keeps a playlist of file names in lstFiles, loads the chosen one
' into the axWMP player control, and drives a progress bar and two time labels from a timer.
' LoadFiles adds only bare file names to the list. Every later load rebuilds the URL as path plus
' that name, so path and the list entries must stay in step. Play turns timerDuration on, and
' Pause and Stop turn it off. Each tick updates the display and, once the player reports Stopped,
' calls CheckNextMedia, which uses fileIndex to pick the next item or repeat the current one.
Option Strict On
Option Explicit On

Imports WMPLib


Public Class frmPlayer

    Dim audioFiles As String = "Audio Files (*.mp3)|*.mp3"
    Dim fileNameShow, fileNamePath As String
    ''' <summary>
    ''' Built while the form is constructed, from the current user's Music folder. It is both the
    ''' dialog's starting folder and the prefix of every URL loaded from the list.
    ''' </summary>
    Dim path As String = "C:\Users\" & GetUserName() & "\Music\"
    ''' <summary>
    ''' Position in lstFiles of the item last clicked or advanced to. CheckNextMedia reads it and
    ''' moves it forward.
    ''' </summary>
    Dim fileIndex As Integer
    Dim b_PlayState, b_EndOfMedia As Boolean

#Region "Files"

    ''' <summary>
    ''' For a Windows principal the name comes as "DOMAIN\name", so splitting on the backslash and
    ''' taking parts(1) gives "name". Any other principal's name is returned whole.
    ''' </summary>
    Public Function GetUserName() As String

        If TypeOf My.User.CurrentPrincipal Is Security.Principal.WindowsPrincipal Then
            Dim parts() As String = Split(My.User.Name, "\")
            Return parts(1)
        Else
            Return My.User.Name
        End If

    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Application.Exit()
    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        LoadFiles("Audio")
    End Sub

    ''' <summary>
    ''' Both Select branches pick audioFiles, so every media type currently gets the mp3 filter.
    ''' </summary>
    Private Sub LoadFiles(ByVal mediaType As String)

        Dim filter As String
        Select Case mediaType
            Case "Audio"
                filter = audioFiles
            Case Else
                filter = audioFiles
        End Select

        With ofd
            .InitialDirectory = path
            .Filter = filter
            .CheckFileExists = True
            .Multiselect = True
            ' RestoreDirectory puts the process's current directory back after the dialog closes,
            ' so choosing files elsewhere does not change it.
            .RestoreDirectory = True
        End With

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim fileName As String
            ' Each chosen file appends its name only, and picking the same file twice adds it
            ' twice. After the loop, fileNamePath holds the last chosen file's full path.
            For Each fileName In ofd.FileNames
                fileNamePath = fileName
                fileNameShow = System.IO.Path.GetFileName(fileNamePath)
                lstFiles.Items.Add(fileNameShow)
            Next
        End If

    End Sub

#End Region


#Region "Media"

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        StopSong()
    End Sub

    ''' <summary>
    ''' Resets the labels and sets playBar to 0, so the next PlaySong starts from the beginning of
    ''' the song.
    ''' </summary>
    Private Sub StopSong()
        axWMP.Ctlcontrols.stop()
        lblTime.Text = "00:00"
        lblDuration.Text = "00:00"
        timerDuration.Enabled = False
        b_EndOfMedia = True
        b_PlayState = False
        playBar.Value = 0
    End Sub


    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        PauseSong()
    End Sub

    ''' <summary>
    ''' playBar keeps its value here. PlaySong seeks back to it, so resume has percent accuracy:
    ''' stopped at 95 s of 200 s, the tick stored 47.5, rounded to 48, and playback resumes at 96 s.
    ''' </summary>
    Private Sub PauseSong()
        axWMP.Ctlcontrols.pause()
        b_EndOfMedia = False
        b_PlayState = False
        timerDuration.Enabled = False
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        PlaySong()
    End Sub

    ''' <summary>
    ''' With no URL loaded there is nothing to seek or play, and the timer stays off.
    ''' </summary>
    Private Sub PlaySong()

        If axWMP.URL = "" Then
            timerDuration.Enabled = False
            Exit Sub
        End If

        ' playBar is a percent of the song and currentPosition is in seconds.
        axWMP.Ctlcontrols.currentPosition = playBar.Value * axWMP.currentMedia.duration / 100
        axWMP.Ctlcontrols.play()
        timerDuration.Enabled = True
        b_PlayState = True
        b_EndOfMedia = False

    End Sub

#End Region


#Region "Time"

    ''' <summary>
    ''' Runs only while timerDuration is enabled. It mirrors the player's position into playBar and
    ''' the labels, and handles end of song.
    ''' </summary>
    Private Sub timerDuration_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerDuration.Tick

        Dim TimeElapsed, TimeTotal As Integer

        ' Both times are in milliseconds so the percent keeps some precision. The TimeTotal > 0
        ' test avoids dividing by zero before a duration is known.
        TimeElapsed = (CType(axWMP.Ctlcontrols.currentPosition * 1000, Integer))
        TimeTotal = CType(axWMP.currentMedia.duration * 1000, Integer)
        If TimeTotal > 0 Then playBar.Value = CType(((TimeElapsed * 100) / TimeTotal), Integer)

        lblTime.Text = axWMP.Ctlcontrols.currentPositionString
        ' Shows the time remaining as mm:ss. Duration 200.4 s at position 95.2 s gives Int(105.2)
        ' = 105, then 105 \ 60 = 1 and 105 Mod 60 = 45, shown as "01:45".
        lblDuration.Text = Format(CLng(Int(axWMP.currentMedia.duration - axWMP.Ctlcontrols.currentPosition)) \ 60, "00") & ":" & Format(Int(axWMP.currentMedia.duration - axWMP.Ctlcontrols.currentPosition) Mod 60, "00")


        ' Once the player stops by itself, the display is reset and the next item is chosen, which
        ' reloads the same item when Repeat is checked.
        If axWMP.playState = WMPLib.WMPPlayState.wmppsStopped Then

            lblTime.Text = "00:00"
            lblDuration.Text = "00:00"
            timerDuration.Enabled = False
            playBar.Value = 0
            CheckNextMedia(fileNamePath)

        End If

    End Sub

    ''' <summary>
    ''' Returns the URL it loaded, or Nothing when playback should end. Both branches that load an
    ''' item turn the timer back on so the new song is tracked.
    ''' </summary>
    Function CheckNextMedia(ByVal url As String) As String

        ' Without Repeat nothing plays after the last item; with Repeat the last item plays again.
        ' An empty list gives Count - 1 = -1, so it returns here either way.
        If fileIndex > lstFiles.Items.Count - 1 Or (fileIndex = lstFiles.Items.Count - 1 And Not chkRepeat.Checked) Then
            Return Nothing
        ElseIf chkRepeat.Checked = True Then
            b_EndOfMedia = False
            b_PlayState = True
            ' With Repeat checked, fileIndex does not move, so the same item is loaded again.
            lstFiles.SetSelected(fileIndex, True)
            fileNameShow = path & lstFiles.Items(fileIndex).ToString
            axWMP.URL = fileNameShow
            timerDuration.Enabled = True
            Return axWMP.URL
        End If

        b_EndOfMedia = False
        b_PlayState = True
        ' The current item is deselected before fileIndex moves on. Changing the selection can
        ' raise SelectedIndexChanged, which calls PlaySong whenever a URL is loaded. With 3 items
        ' and fileIndex 1, this loads item 2; a later call then returns Nothing unless Repeat is
        ' checked.
        lstFiles.SetSelected(fileIndex, False)
        fileIndex += 1
        lstFiles.SetSelected(fileIndex, True)
        timerDuration.Enabled = True
        fileNameShow = path & lstFiles.Items(fileIndex).ToString
        axWMP.URL = fileNameShow

        Return axWMP.URL

    End Function

#End Region


#Region "Form"

    ''' <summary>
    ''' CheckBalance here sets both the balance label and the player's balance to the starting
    ''' trackbar value.
    ''' </summary>
    Private Sub frmPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        b_PlayState = False
        b_EndOfMedia = True
        txtMemo.Visible = False
        lblVolume.Text = "Volume is at " & tbVolume.Value.ToString & " %"
        CheckBalance()
    End Sub

#End Region


#Region "TrackBars"

    ''' <summary>
    ''' Labels the balance as left, centred or right by its sign, then sends the raw trackbar value
    ''' to the player.
    ''' </summary>
    Private Sub CheckBalance()
        If tbBalance.Value < 0 Then
            lblBalance.Text = "Balance is Left at " & tbBalance.Value.ToString
        Else
            If tbBalance.Value = 0 Then
                lblBalance.Text = "Balance is Centered at " & tbBalance.Value.ToString
            Else
                If tbBalance.Value > 0 Then lblBalance.Text = "Balance is Right at " & tbBalance.Value.ToString
            End If
        End If
        axWMP.settings.balance = tbBalance.Value
    End Sub

    ''' <summary>
    ''' The trackbar value goes to the player unchanged, so the label's percent assumes the bar
    ''' holds volume units directly.
    ''' </summary>
    Private Sub tbVolume_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVolume.Scroll
        axWMP.settings.volume = tbVolume.Value
        lblVolume.Text = "Volume is at " & tbVolume.Value.ToString & " %"
    End Sub

    Private Sub tbBalance_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBalance.Scroll
        CheckBalance()
    End Sub

    ''' <summary>
    ''' Seeks while the user drags the bar. With no known duration, the bar snaps back to 0.
    ''' </summary>
    Private Sub playBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles playBar.Scroll

        Try
            If axWMP.currentMedia.duration <> 0 Then

                Dim playBarValue As Double = playBar.Value / 100
                Dim iDur As Integer = Convert.ToInt32(axWMP.currentMedia.duration * 1000)
                ' The seek lands on a whole second. Duration 200.4 s gives iDur 200400, and bar 30
                ' gives 200400 * 0.3 / 1000 = 60.12, which becomes 60 s.
                axWMP.Ctlcontrols.currentPosition = CInt((iDur * playBarValue) / 1000)

            Else : playBar.Value = 0

            End If

        Catch ex As Exception
            ' Any exception during the seek is shown in a message box instead of being passed on.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region


#Region "ListBoxes"

    Private Sub lstFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.Click
        ' When nothing is selected, the previous fileIndex is kept, and nothing loads when the list
        ' no longer holds that item.
        If lstFiles.SelectedIndex >= 0 Then fileIndex = lstFiles.SelectedIndex
        If fileIndex < lstFiles.Items.Count Then axWMP.URL = path & lstFiles.Items(fileIndex).ToString
    End Sub

    ''' <summary>
    ''' Plays whatever URL is currently loaded whenever the selection changes, including selection
    ''' changes made in code.
    ''' </summary>
    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.SelectedIndexChanged

        If axWMP.URL <> "" Then
            PlaySong()
        End If

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        ' A playing or paused song is stopped before removal, so the timer and labels are reset.
        If axWMP.playState = WMPPlayState.wmppsPlaying Then
            StopSong()
        End If

        If axWMP.playState = WMPPlayState.wmppsPaused Then
            StopSong()
        End If

        If lstFiles.SelectedIndices.Count > 0 Then

            Dim obj As Object

            ' The loaded song is unloaded, so removing the selected items and selecting the first
            ' item left, which raise SelectedIndexChanged, do not start it again.
            axWMP.URL = ""

            ' The selected items are copied to an array first, because removing items changes
            ' lstFiles.SelectedItems while the loop would still be reading it.
            Dim all(lstFiles.SelectedIndices.Count - 1) As Object
            lstFiles.SelectedItems.CopyTo(all, 0)
            For Each obj In all
                lstFiles.Items.Remove(obj)
            Next

            ' fileIndex is not updated here, so it can point past the shortened list until the
            ' next click.
            If lstFiles.Items.Count > 0 Then lstFiles.SetSelected(0, True)

        End If

    End Sub


#End Region


#Region "Mouse"

    ''' <summary>
    ''' Each MouseEnter shows a multi-line hint in txtMemo, and the matching MouseLeave clears and
    ''' hides it again.
    ''' </summary>
    Private Sub btnPlay_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Plays your mp3" & Microsoft.VisualBasic.vbCrLf & "selection. The bars" & Microsoft.VisualBasic.vbCrLf & "in the player vibrate" & Microsoft.VisualBasic.vbCrLf & "to the beat of the" & Microsoft.VisualBasic.vbCrLf & "music."
    End Sub

    Private Sub btnPlay_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnOpen_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Opens your Misic" & Microsoft.VisualBasic.vbCrLf & "folder. Multiselect" & Microsoft.VisualBasic.vbCrLf & "is set to True so" & Microsoft.VisualBasic.vbCrLf & "you can select" & Microsoft.VisualBasic.vbCrLf & "more than 1 file."
    End Sub

    Private Sub btnOpen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnPause_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPause.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Pauses the current" & Microsoft.VisualBasic.vbCrLf & "selection. Press" & Microsoft.VisualBasic.vbCrLf & "the Play button" & Microsoft.VisualBasic.vbCrLf & "to continue where" & Microsoft.VisualBasic.vbCrLf & "you left off."
    End Sub

    Private Sub btnPause_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPause.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnStop_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Stops the current" & Microsoft.VisualBasic.vbCrLf & "selection. Resets" & Microsoft.VisualBasic.vbCrLf & "the playbar and the" & Microsoft.VisualBasic.vbCrLf & "timer text to 0 and" & Microsoft.VisualBasic.vbCrLf & "00:00/00:00 respectivley."
    End Sub

    Private Sub btnStop_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnRemove_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Removes the current" & Microsoft.VisualBasic.vbCrLf & "selection from the" & Microsoft.VisualBasic.vbCrLf & "list box." & Microsoft.VisualBasic.vbCrLf & "If none are selected," & Microsoft.VisualBasic.vbCrLf & "removes none."
    End Sub

    Private Sub btnRemove_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnSkip_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSkip.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Moves to the next" & Microsoft.VisualBasic.vbCrLf & "selection. Do this" & Microsoft.VisualBasic.vbCrLf & "if you do not want" & Microsoft.VisualBasic.vbCrLf & "to listen to the" & Microsoft.VisualBasic.vbCrLf & "current selection."
    End Sub

    Private Sub btnSkip_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSkip.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub


    Private Sub btnClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Closes this app-" & Microsoft.VisualBasic.vbCrLf & "lication and " & Microsoft.VisualBasic.vbCrLf & "ends the program" & Microsoft.VisualBasic.vbCrLf & "in a nice neat" & Microsoft.VisualBasic.vbCrLf & "manner."
    End Sub

    Private Sub btnClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub

#End Region


#Region "Skip"

    ''' <summary>
    ''' Acts only while a song is playing or paused. With Repeat checked, CheckNextMedia reloads the
    ''' same item instead of moving on.
    ''' </summary>
    Private Sub btnSkip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSkip.Click
        If axWMP.playState = WMPPlayState.wmppsPlaying Or axWMP.playState = WMPPlayState.wmppsPaused Then
            StopSong()
            CheckNextMedia(fileNameShow)
        End If
    End Sub


    ''' <summary>
    ''' Same hint pattern as the buttons, for the Repeat checkbox that CheckNextMedia reads.
    ''' </summary>
    Private Sub chkRepeat_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeat.MouseEnter
        txtMemo.Visible = True
        txtMemo.Text = "Repeats the current" & Microsoft.VisualBasic.vbCrLf & "selection. You must" & Microsoft.VisualBasic.vbCrLf & "check this while" & Microsoft.VisualBasic.vbCrLf & "the current selection" & Microsoft.VisualBasic.vbCrLf & "is still playing. Then" & Microsoft.VisualBasic.vbCrLf & "uncheck it to continue."
    End Sub

    Private Sub chkRepeat_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeat.MouseLeave
        txtMemo.Text = ""
        txtMemo.Visible = False
    End Sub

#End Region


End Class
