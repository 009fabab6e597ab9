' Keeps recorder state in one per-user registry key. InitializeRegistry seeds that key at startup,
' and the other functions read and clear it. GetVideoBytesAndSetZero, GetAudioBytesAndSetZero and
' GetErrorNoAndSetZero each return the stored value and then reset it to 0, so each call sees only
' what accumulated since the previous call. The ERROR_ constants name the codes that can come back
' in ErrorNo. SetRecordDirectory checks the stored output folder and writes a timestamped file
' name back to the key, while SecondsToString and GetVolumeLevel are pure formatting helpers.
Imports Microsoft.Win32

Module HelperMethods
#Region "Variables"

    'error
    Public Const ERROR_TIMEOUT As Integer = 1
    Public Const ERROR_DEVICE_DISCONNECTED As Integer = 2
    Public Const ERROR_AACCONFIG_NOT_FOUND As Integer = 3
    Public Const ERROR_VIDEOCONFIG_NOT_FOUND As Integer = 4
    Public Const ERROR_CORRUPT_VIDEOCONFIG As Integer = 6

#End Region

#Region "Functions"
    'Purpose: Set initial settings in Registry so that interface
    '         will use these settings at start


    'Return: True if successful, else False

    Function InitializeRegistry()
        Dim myKey As RegistryKey
        myKey = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")


        ' CreateSubKey opens the key or creates it if absent, so Nothing here means the key could
        ' not be opened for writing at all.
        If myKey Is Nothing Then
            MsgBox("There seems to be problem with SmartPlayer installation. Please install the player for proper operation", MsgBoxStyle.Critical, _
                "Installation problem")
            Return False

        End If
        myKey.SetValue("TypeOfEncoding", 3)

        'initialize
        myKey.SetValue("AudioChannels", 0)
        myKey.SetValue("AudioSampleRate", 0)
        myKey.SetValue("VideoHeight", 0)
        myKey.SetValue("VideoWidth", 0)
        myKey.SetValue("ErrorNo", 0)

        myKey.SetValue("IsOutputFile", "No")

        If (myKey.GetValue("OutputPath") = "") Then
            ' Dir returns the folder's name ("Temp") when it exists, so only a missing folder
            ' leads to MkDir.
            If (Dir("C:\Temp", FileAttribute.Directory).ToLower <> "temp") Then
                Try
                    MkDir("C:\Temp")
                Catch ex As Exception
                    MsgBox("Unable to create C:\Temp to store recorded files" & vbCrLf & " Please set target directory in Tools -> Options", MsgBoxStyle.Information, _
                    "GARVAREXPlayer")
                End Try
            End If

            ' The trailing backslash matters because SetRecordDirectory strips one final character
            ' before checking the folder; the path is stored even if MkDir failed.
            myKey.SetValue("OutputPath", "C:\Temp\")
            MsgBox("Recorded files will be stored in C:\Temp." & vbCrLf & "Target directory can be changed by setting path in Tools -> Options", MsgBoxStyle.Information, _
             "GARVAREXPlayer")


        End If
        If (myKey.GetValue("RecFormat") = "") Then
            myKey.SetValue("RecFormat", "mp4")

        End If
        If myKey.GetValue("AllFramesDisplay") = "" Then
            myKey.SetValue("AllFramesDisplay", "No")

        End If
        ' intialize to blank any prior metadata that may be there in Registry

        myKey.SetValue("MetaData", "")
        myKey.SetValue("isMetaData", "No")


        myKey.Close()

        Return True


    End Function
    Function GetVideoBytesAndSetZero() As Long


        Dim myKey As RegistryKey
        myKey = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")
        Dim VideoBytesReceived As Long


        If Not myKey Is Nothing Then

            Try
                ' A stored value that cannot convert to Long lands in the Catch and reads as 0,
                ' and the counter is still reset below.
                VideoBytesReceived = myKey.GetValue("VideoBytesReceived", 0)


            Catch ex As Exception
                VideoBytesReceived = 0

            End Try

            'reset 
            myKey.SetValue("VideoBytesReceived", 0)
            myKey.Close()
        Else
            VideoBytesReceived = 0

        End If

        Return VideoBytesReceived
    End Function
    Function GetAudioBytesAndSetZero() As Long


        Dim myKey As RegistryKey
        myKey = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")
        Dim AudioBytesReceived As Long


        If Not myKey Is Nothing Then

            Try
                AudioBytesReceived = myKey.GetValue("AudioBytesReceived", 0)

            Catch ex As Exception
                AudioBytesReceived = 0

            End Try

            'reset 
            myKey.SetValue("AudioBytesReceived", 0)
            myKey.Close()
        Else
            AudioBytesReceived = 0

        End If


        Return AudioBytesReceived

    End Function

    ' Purpose: To create a string for timer display
    ' Input:   Total seconds
    ' Output:  String hours:minutes:seconds
    Function SecondsToString(ByVal T As Long) As String

        ' Treats a negative count as a wrapped 16-bit value, and the mask keeps only the low 17
        ' bits, so at most 131071 seconds are shown; for example -1 becomes 65535 and renders
        ' "18:12:15".
        If (T < 0) Then T += 65536 ' To convert to unsigned int value

        T = T And 131071

        Dim h As String = CStr(T \ 3600)
        ' Integer division binds tighter than Mod, so this is (T \ 60) Mod 60; for T = 125 this
        ' gives h "00", m "02", s "05".
        Dim m As String = CStr(T \ 60 Mod 60)
        Dim s As String = CStr(T Mod 60)

        If (Integer.Parse(h) < 10) Then h = "0" + h
        If (Integer.Parse(m) < 10) Then m = "0" + m
        If (Integer.Parse(s) < 10) Then s = "0" + s


        ' The hours part is shown only when nonzero, so 125 seconds renders "02:05".
        If (h <> "00") Then
            Return (h + ":" + m + ":" + s)

        Else
            Return (m + ":" + s)
        End If


    End Function
    Function GetVolumeLevel(ByVal iValue As Integer)
        Dim myHash As Hashtable
        myHash = New Hashtable

        myHash.Add(0, -3500)
        myHash.Add(1, -3000)
        myHash.Add(2, -2000)
        myHash.Add(3, -1500)
        myHash.Add(4, -1250)
        myHash.Add(5, -1000)
        myHash.Add(6, -600)
        myHash.Add(7, -300)
        myHash.Add(8, -200)
        myHash.Add(9, -100)
        myHash.Add(10, 0)


        ' Maps a 0–10 step to a level from -3500 up to 0, for example 5 gives -1000; any other
        ' input finds no key and returns Nothing.
        Return myHash(iValue)

    End Function
    Function SetRecordDirectory(ByRef strRecordedFilePath As String)
        Dim myKey As RegistryKey
        Dim recFormat As String

        myKey = Registry.CurrentUser.CreateSubKey("Software\ZaldeTix\SmartCapture\1.0")

        If Not myKey Is Nothing Then
            Dim strPath As String

            strPath = CStr(myKey.GetValue("OutputPath"))
            ' Drops the last character, expecting a trailing separator as stored by
            ' InitializeRegistry ("C:\Temp\" becomes "C:\Temp").
            If strPath <> "" Then strPath = Microsoft.VisualBasic.Left(strPath, Len(strPath) - 1)

            ' Dir with the Directory attribute returns "" when the folder does not exist, so a
            ' missing folder fails the call before any file name is written.
            If ((strPath = "") Or (Dir(strPath, FileAttribute.Directory) = "")) Then
                MsgBox(strPath & " - path not found" & vbCrLf & _
                        "Please set target directory in Tools -> Options", MsgBoxStyle.Information, _
                           "GARVAREXPlayer")
                myKey.Close()
                Return False
            End If
            recFormat = CStr(myKey.GetValue("RecFormat"))

            myKey.Close()

        Else
            MsgBox("Unhandled exception!!" & vbCrLf & _
                    "Please close and restart applicaiton", MsgBoxStyle.Critical, "GARVAREXPlayer")


            Return False
        End If
        If recFormat = "" Then recFormat = "mp4"
        ' The name holds only the file name, with no folder: month abbreviation, day, two-digit
        ' year, then 12-hour time and the AM/PM marker, plus the extension; the caller gets it
        ' through the ByRef argument.
        strRecordedFilePath = Format(Now(), "MMMddyy-hhmmsstt") & "." & recFormat

        myKey = Registry.CurrentUser.OpenSubKey("Software\ZaldeTix\SmartCapture\1.0", True)
        myKey.SetValue("OutputFile", strRecordedFilePath)

        ' added in version 4.5.4. To know during recording if folder is changed


        myKey.SetValue("IsOutputFile", "Yes")
        myKey.Close()

        Return True
    End Function
    Function GetErrorNoAndSetZero() As Long
        Dim ErrorNo As Short
        Dim myKey As RegistryKey
        ' OpenSubKey, unlike CreateSubKey, returns Nothing when the key is missing, and in that
        ' case the result is 0.
        myKey = Registry.CurrentUser.OpenSubKey("Software\ZaldeTix\SmartCapture\1.0", True)

        If Not myKey Is Nothing Then

            ErrorNo = myKey.GetValue("ErrorNo", 0)
            'reset 
            myKey.SetValue("ErrorNo", 0)
            myKey.Close()
        Else
            ErrorNo = 0

        End If


        Return ErrorNo

    End Function
#End Region
End Module
