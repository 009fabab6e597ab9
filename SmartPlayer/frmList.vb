' Maintains the playlist window that sits beside an owning player form. The list keeps two list
' boxes in step: lstFiles shows bare file names and lstHide holds the full paths at the same
' indexes, so every add and remove touches both in the same order. Entries come from the open-file
' dialog, a folder scan, drag-and-drop or the Add overloads. When the player has nothing ready
' (Play disabled, or the list was emptied) and nothing is playing, the add paths hand lstHide's
' first entry to the owner's BuildGraph. Playback of an entry goes through lstFiles_DoubleClick,
' which PlayNextFile reuses with m_bCheckFromCleanUp set, and SetParent must run before any
' handler that reaches m_playerForm.
Partial Public Class frmList

    Dim filename() As String

    ''' <summary>
    ''' Holds the full path of the entry being started, then is cut down to the bare file name for
    ''' the status bar and m_FGM.
    ''' </summary>
    Dim m_strQBoxFilePath As String
    Private m_playerForm As frmSmartPlayer                  ' This form's owner
    ''' <summary>
    ''' Index into lstHide of the entry to play; taken from the selection on a double-click and
    ''' advanced or wrapped by PlayNextFile.
    ''' </summary>
    Public m_iNextFileIndex As Integer
    ''' <summary>
    ''' While True, lstFiles_DoubleClick plays m_iNextFileIndex instead of reading the selection;
    ''' PlayNextFile sets it only for the duration of its call.
    ''' </summary>
    Public m_bCheckFromCleanUp As Boolean = False

    ''' <summary>
    ''' Cleared after a successful BuildGraph in each add path; nothing in this class reads it.
    ''' </summary>
    Public m_audioVideoControls As Boolean = True

    ''' <summary>
    ''' Set when the list becomes empty, so the next add loads its first entry even though the
    ''' owner's Play button may still be enabled.
    ''' </summary>
    Private m_lastFileRemoved As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim x As Integer
        Dim ret As Boolean
        ' The first filter entry is the dialog's default, so the supported extensions are shown
        ' first.
        dlgAdd.Filter = "All Supported files |*.mp4;*.qbx;*.aac;*.264;*.mpg;*.mp3;*.wav;*.wma;*.wmv;*.dat|QBox files (*.qbx)|*.qbx|AAC files (*.aac)|*.aac|H264 files (*.264)|*.264|MPEG 2 files (*.mpg)|*.mpg|MP3 files (*.mp3)|*.mp3|MP4 files (*.mp4)|*.mp4|WAV files (*.wav)|*.wav|WMA files (*.wma)|*.wma|WMV files (*.wmv)|*.wmv|DAT files (*.dat)|*.dat|All files (*.*)|*.*"
        Dim result As System.Windows.Forms.DialogResult = dlgAdd.ShowDialog()
        Dim strTempFiles As String()

        If result = Windows.Forms.DialogResult.OK Then

            filename = dlgAdd.FileNames               'array

            For x = 0 To UBound(filename)

                lstHide.Items.Add(filename(x))
                ' The last piece after splitting on backslashes is the bare name, e.g.
                ' "C:\media\a.mp3" gives "a.mp3"; a path with no backslash stays whole.
                strTempFiles = Split(filename(x), "\")
                lstFiles.Items.Add(strTempFiles(UBound(strTempFiles)))

            Next x
            ' Or does not short-circuit, but both sides are plain reads. Items(0) is the first
            ' entry of the whole list, so if entries were already present the older first entry is
            ' loaded, not the one just added.
            If (Not m_playerForm.btnPlay.Enabled Or m_lastFileRemoved = True) AndAlso m_playerForm.filePlayingInSP = False Then
                m_lastFileRemoved = False
                m_playerForm.m_FGM.m_strQBoxFilePath = lstHide.Items(0)

                ret = m_playerForm.BuildGraph()
                ' Play is enabled before the result is checked and switched off again when the
                ' build failed.
                m_playerForm.btnPlay.Enabled = True
                m_playerForm.btnStop.Enabled = False
                If ret Then
                    m_audioVideoControls = False
                Else
                    m_playerForm.btnPlay.Enabled = False
                    m_playerForm.btnStop.Enabled = False
                End If
                m_playerForm.btnPlay.Text = "Play"
            End If

        End If
    End Sub
    ''' <summary>
    ''' Must be called before the list is used; every add, play and key handler dereferences
    ''' m_playerForm.
    ''' </summary>
    Public Sub SetParent(ByRef refForm As frmSmartPlayer)
        m_playerForm = refForm
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim selectedIndex As Integer
        If lstFiles.SelectedIndices.Count > 0 Then
            ' After each RemoveAt the list renumbers, so SelectedIndex always gives the lowest
            ' selected entry still present. It is captured first because RemoveAt on lstFiles
            ' changes SelectedIndex, and the same index then removed from lstHide keeps the two
            ' lists aligned.
            While lstFiles.SelectedIndices.Count > 0
                selectedIndex = lstFiles.SelectedIndex
                lstFiles.Items.RemoveAt(lstFiles.SelectedIndex)
                lstHide.Items.RemoveAt(selectedIndex)
            End While
        Else
            MsgBox("select the file to be deleted")
        End If
        ' Also runs after the message branch, so pressing Remove on an already empty list still
        ' sets the flag.
        If lstFiles.Items.Count = 0 Then
            m_lastFileRemoved = True
        End If
    End Sub

    Private Sub btnAdddirec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdddirec.Click
        Dim ret As Boolean
        Dim result As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Try
                Dim dir As IO.DirectoryInfo = New IO.DirectoryInfo(FolderBrowserDialog1.SelectedPath)
                Dim dirsInDir As IO.DirectoryInfo()
                Dim filesInDir As IO.FileInfo()

                Dim fileInDir As IO.FileInfo
                filesInDir = dir.GetFiles     'getting the music

                Dim strTempFile2 As String()
                For Each fileInDir In filesInDir

                    ' The last piece after splitting on dots is the extension, e.g.
                    ' "song.live.mp3" gives "mp3"; a name without a dot yields the whole name. The
                    ' comparison below is case-sensitive, so "A.MP3" is not added.
                    strTempFile2 = Split(fileInDir.Name, ".") 'contains the extension

                    If strTempFile2(UBound(strTempFile2)) = "qbx" Or strTempFile2(UBound(strTempFile2)) = "mp4" Or strTempFile2(UBound(strTempFile2)) = "aac" Or strTempFile2(UBound(strTempFile2)) = "mp3" Or strTempFile2(UBound(strTempFile2)) = "264" Or strTempFile2(UBound(strTempFile2)) = "mpg" Or strTempFile2(UBound(strTempFile2)) = "wav" Or strTempFile2(UBound(strTempFile2)) = "wma" Or strTempFile2(UBound(strTempFile2)) = "wmv" Or strTempFile2(UBound(strTempFile2)) = "dat" Then
                        lstFiles.Items.Add(fileInDir.Name)
                        lstHide.Items.Add(fileInDir.FullName)
                    End If

                Next fileInDir

                ' Only the chosen folder and its direct subfolders are scanned. A subfolder that
                ' can't be read is reported and skipped; an exception elsewhere ends the scan, and
                ' entries added before it stay in the list.
                dirsInDir = dir.GetDirectories
                Dim fileInDir2 As IO.FileInfo
                Dim filesInDir2() As IO.FileInfo
                Dim dirInDir2 As IO.DirectoryInfo
                For Each dirInDir2 In dirsInDir
                    Try
                        ' Each subfolder has its own handler so one unreadable folder does not
                        ' stop the rest.
                        filesInDir2 = dirInDir2.GetFiles
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Continue For
                    End Try
                    For Each fileInDir2 In filesInDir2
                        strTempFile2 = Split(fileInDir2.Name, ".") 'contains the extension

                        If strTempFile2(UBound(strTempFile2)) = "qbx" Or strTempFile2(UBound(strTempFile2)) = "mp4" Or strTempFile2(UBound(strTempFile2)) = "aac" Or strTempFile2(UBound(strTempFile2)) = "mp3" Or strTempFile2(UBound(strTempFile2)) = "264" Or strTempFile2(UBound(strTempFile2)) = "mpg" Or strTempFile2(UBound(strTempFile2)) = "wav" Or strTempFile2(UBound(strTempFile2)) = "wma" Or strTempFile2(UBound(strTempFile2)) = "wmv" Or strTempFile2(UBound(strTempFile2)) = "dat" Then
                            lstFiles.Items.Add(fileInDir2.Name)
                            lstHide.Items.Add(fileInDir2.FullName)
                        End If

                    Next fileInDir2

                Next dirInDir2


            Catch ex As Exception
            End Try

            Try
                If (Not m_playerForm.btnPlay.Enabled Or m_lastFileRemoved = True) AndAlso m_playerForm.filePlayingInSP = False Then
                    ' Items(0) throws when the folder gave no playable files; the Try around it
                    ' swallows that, and the emptied list still waits for its first entry.
                    m_playerForm.m_FGM.m_strQBoxFilePath = lstHide.Items(0)
                    m_lastFileRemoved = False
                    ret = m_playerForm.BuildGraph()
                    m_playerForm.btnPlay.Enabled = True
                    m_playerForm.btnStop.Enabled = False

                    If ret Then
                        m_audioVideoControls = False
                    Else
                        m_playerForm.btnPlay.Enabled = False
                        m_playerForm.btnStop.Enabled = False
                    End If
                    m_playerForm.btnPlay.Text = "Play"
                End If

            Catch ex As Exception
            End Try

        End If

    End Sub

    Public Sub lstFiles_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFiles.DoubleClick
        If lstFiles.Items.Count > 0 Then
            If m_bCheckFromCleanUp = False Then
                ' Enter or a double-click with no entry selected plays nothing.
                If lstFiles.SelectedIndex = -1 Then
                    Exit Sub
                End If
                ' Remembers the chosen entry so PlayNextFile continues from it.
                m_iNextFileIndex = lstFiles.SelectedIndex
            End If

            ' The full path goes to setFilePath before the build; afterwards it is trimmed with
            ' LastIndexOf, e.g. "C:\media\a.mp3" gives index 8, plus one, so "a.mp3", while a path
            ' with no backslash gives -1 plus 1 = 0 and stays whole.
            m_strQBoxFilePath = lstHide.Items(m_iNextFileIndex)
            m_playerForm.setFilePath(m_strQBoxFilePath)

            m_strQBoxFilePath = m_strQBoxFilePath.Substring(m_strQBoxFilePath.LastIndexOf("\") + 1)

            Dim ret As Boolean

            ret = m_playerForm.BuildGraph()
            If ret Then
                m_playerForm.InitializeAudioControls()
                m_playerForm.InitializeVideoControls()

                m_playerForm.btnPlay.Enabled = True

                m_playerForm.btnStop.Enabled = False
                ' Docks the list window against the right edge of the player form, level with its
                ' top.
                Me.Left = m_playerForm.Left + m_playerForm.Width
                Me.Top = m_playerForm.Top
                m_playerForm.HideBitrates()
                m_playerForm.btnStop.Enabled = False
                m_playerForm.StatusBar1.Text = "Ready to play " & m_strQBoxFilePath
                m_playerForm.m_FGM.m_strQBoxFilePath = m_strQBoxFilePath

                ' A successful build starts playback at once, as if Play had been pressed.
                m_playerForm.btnPlay_Click(sender, EventArgs.Empty)

            Else
                ' On a failed build the graph is torn down and the player returns to its stopped
                ' state with Play disabled.
                m_playerForm.DeleteGraph()
                m_playerForm.HandleStopEvent()
                m_playerForm.btnPlay.Enabled = False
            End If
        End If
    End Sub

    Private Sub lstFiles_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstFiles.KeyPress
        ' KeyChar for Enter is character 13, the same value as Keys.Enter, so Enter acts like a
        ' double-click.
        If Convert.ToInt32(e.KeyChar) = Keys.Enter Then
            lstFiles_DoubleClick(sender, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        If lstFiles.Items.Count > 0 Then
            lstFiles.Items.Clear()
            lstHide.Items.Clear()
            m_lastFileRemoved = True
        End If
        ' Reset even when the list was already empty, so the next add may load a file.
        m_playerForm.filePlayingInSP = False
    End Sub

    Private Sub frmList_resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Centres the button box only when it is narrower than the form, e.g. form 300 and box 200
        ' gives Left = 50; the division yields a Double that is rounded back to Integer.
        If PL_GrpBox1.Width < Me.Width Then
            PL_GrpBox1.Left = (Me.Width - PL_GrpBox1.Width) / 2
        End If
        ' The list takes the height left after the button box plus a 24-pixel margin, and the box
        ' is placed directly below it.
        lstFiles.Height = Me.Height - (PL_GrpBox1.Height + 24)
        lstFiles.Width = Me.Width - 8
        PL_GrpBox1.Top = lstFiles.Height

    End Sub

    Private Sub lstFiles_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            btnRemove_Click(sender, System.EventArgs.Empty)
        End If
    End Sub


    ''' <summary>
    ''' Called to advance after a file ends. With three entries and the index at 0 it moves to 1 and
    ''' plays; from 1 it moves to 2 and plays; from 2 it wraps to 0 if Repeat is checked, otherwise
    ''' it stops the graph and resets the status.
    ''' </summary>
    Public Sub PlayNextFile()
        Dim bReachedEndOfList As Boolean
        bReachedEndOfList = False
        If lstFiles.Items.Count > 0 Then
            If m_iNextFileIndex + 1 >= lstFiles.Items.Count Then
                If chkRepeat.Checked = True Then

                    m_iNextFileIndex = 0
                    ' Selects the first entry and clears the last, so only the wrapped-to entry
                    ' stays highlighted.
                    lstFiles.SetSelected(m_iNextFileIndex, True)
                    lstFiles.SetSelected(lstFiles.Items.Count - 1, False)
                Else
                    m_playerForm.m_FGM.StopGraph()
                    m_playerForm.btnStop_Click(Nothing, System.EventArgs.Empty)

                    m_playerForm.StatusBar1.Text = "Ready to open File or SmartCapture..."
                    Exit Sub

                End If

            Else

                m_iNextFileIndex = m_iNextFileIndex + 1
                If lstFiles.Items.Count = 1 Then
                    lstFiles.SetSelected(m_iNextFileIndex, True)
                ElseIf lstFiles.Items.Count > 1 Then
                    lstFiles.SetSelected(m_iNextFileIndex, True)
                    lstFiles.SetSelected(m_iNextFileIndex - 1, False)
                End If
                If m_iNextFileIndex + 1 = lstFiles.Items.Count Then
                    bReachedEndOfList = True

                End If

            End If
            If bReachedEndOfList = False And m_iNextFileIndex + 1 = lstFiles.Items.Count And chkRepeat.Checked = False Then
                m_playerForm.m_FGM.StopGraph()
                m_playerForm.btnStop_Click(Nothing, System.EventArgs.Empty)

                m_playerForm.StatusBar1.Text = "Ready to open File or SmartCapture..."

            Else
                ' Makes the double-click handler play m_iNextFileIndex rather than the current
                ' selection; the flag is cleared right after so a real double-click reads the
                ' selection again.
                m_bCheckFromCleanUp = True

                lstFiles_DoubleClick(0, System.EventArgs.Empty)
                m_playerForm.btnPlay.Enabled = True
                m_bCheckFromCleanUp = False
            End If
        Else
            ' An empty list stops playback the same way as reaching the end without Repeat.
            m_playerForm.m_FGM.StopGraph()

            m_playerForm.btnStop_Click(Nothing, System.EventArgs.Empty)

            m_playerForm.StatusBar1.Text = "Ready to open File or SmartCapture..."
        End If

    End Sub

    Private Sub frmList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Alt+Enter (key code 13) toggles full screen; Escape (27) only leaves it. FullScreenMode
        ' is compared with CInt(False) = 0 and CInt(True) = -1.
        If e.KeyCode = 13 AndAlso e.Alt = True Then
            If m_playerForm.m_pVideoWindow Is Nothing Then
                Exit Sub
            End If
            If m_playerForm.m_pVideoWindow.FullScreenMode = CInt(False) Then
                m_playerForm.SetFullScreen()
            Else
                m_playerForm.CloseFullScreen()
            End If
        ElseIf e.KeyCode = 27 Then
            If m_playerForm.m_pVideoWindow Is Nothing Then
                Exit Sub
            End If
            'Kill full screen
            If m_playerForm.m_pVideoWindow.FullScreenMode = CInt(True) Then
                m_playerForm.CloseFullScreen()
            End If
        End If

        'allow to press p button and play and pause
        If e.KeyCode = 80 Then
            m_playerForm.btnPlay_Click(sender, e)
        End If

        'allow volume mute 
        If e.KeyCode = 8 Then
            m_playerForm.btnMute_Click(sender, e)
        End If

    End Sub

    Private Sub LstFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFiles.DragEnter
        ' Only file drops are accepted; any other dragged data shows the no-drop cursor.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lstFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstFiles.DragDrop
        Dim x As Integer
        Dim ret As Boolean

        Dim dragFiles() As String
        Dim strTempFiles As String()
        'here load up the file names in the middle and when you play, adjust the names
        dragFiles = e.Data.GetData(DataFormats.FileDrop, False)

        For x = 0 To dragFiles.Length - 1


            lstHide.Items.Add(dragFiles(x))
            strTempFiles = Split(dragFiles(x), "\")
            lstFiles.Items.Add(strTempFiles(UBound(strTempFiles)))

        Next x

        If (Not m_playerForm.btnPlay.Enabled Or m_lastFileRemoved = True) AndAlso m_playerForm.filePlayingInSP = False Then
            m_lastFileRemoved = False
            m_playerForm.m_FGM.m_strQBoxFilePath = lstHide.Items(0)
            ret = m_playerForm.BuildGraph()
            m_playerForm.btnPlay.Enabled = True

            m_playerForm.btnStop.Enabled = False
            If ret Then
                m_audioVideoControls = False
            Else
                m_playerForm.btnPlay.Enabled = False
                m_playerForm.btnStop.Enabled = False
            End If
            m_playerForm.btnPlay.Text = "Play"
            ' Unlike the other add paths, this one cuts the path stored on m_FGM down to the bare
            ' file name after the build.
            m_playerForm.m_FGM.m_strQBoxFilePath = m_playerForm.m_FGM.m_strQBoxFilePath.Substring(m_playerForm.m_FGM.m_strQBoxFilePath.LastIndexOf("\") + 1)
        End If

    End Sub

    ''' <summary>
    ''' Appends one entry to both lists without loading it into the player, whatever state the
    ''' player is in.
    ''' </summary>
    Public Sub Add(ByVal strFile As String)
        Dim strTempFiles As String()
        Dim strFilePath As String

        'used for dragging from other forms (the bitrate lists)
        strFilePath = strFile
        strTempFiles = Split(strFilePath, "\")
        lstFiles.Items.Add(strTempFiles(UBound(strTempFiles)))

        lstHide.Items.Add(strFile)


    End Sub

    ''' <summary>
    ''' Appends each path in order with the same name splitting as the single-path overload, also
    ''' without loading anything.
    ''' </summary>
    Public Sub Add(ByVal aFiles As String())
        For Each file As String In aFiles
            Dim strTempFiles As String()
            Dim strFilePath As String

            'used for dragging from other forms (the bitrate lists)
            strFilePath = file
            strTempFiles = Split(strFilePath, "\")
            lstFiles.Items.Add(strTempFiles(UBound(strTempFiles)))

            lstHide.Items.Add(file)
        Next

    End Sub

End Class
