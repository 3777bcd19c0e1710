Public Class PlayerCtrlFrm
    '離開時停止播放並刪除複製檔
    Private Sub PlayerCtrlFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Do While AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying
            AxWindowsMediaPlayer1.Ctlcontrols.stop()
            AxWindowsMediaPlayer1.URL = "abc.wav"
        Loop
        AxWindowsMediaPlayer1.close()

        If PlayWavFile.Text <> "" Then My.Computer.FileSystem.DeleteFile(PlayWavFile.Text)
    End Sub

    Private Sub PlayerCtrlFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '複製檔案以避免播放器鎖定failover檔案  
        AxWindowsMediaPlayer1.Size = New Size(240, 245)

        ' The copy's name is the current seconds plus the original name, so 07 and rec.wav give
        ' 07rec.wav.
        Dim file As String = Sys_LogFileDir + "/" + Format(Now, "ss") + My.Computer.FileSystem.GetName(PlayWavFile.Text)
        Dim wavFile As String = PlayWavFile.Text
        ' FormClosed deletes this path, so it must never name the original: empty until the copy
        ' is made, then the copy.
        PlayWavFile.Text = ""
        FileCopy(wavFile, file)
        PlayWavFile.Text = file
        AxWindowsMediaPlayer1.URL = PlayWavFile.Text
    End Sub

End Class
