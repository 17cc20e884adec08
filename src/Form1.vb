''' <summary>
''' Measures, shows and deletes cached cookie files and deployment cache, trace and log files under
''' the user's profile. On load it totals their size in kilobytes into the window title and disables
''' the clear button when nothing is left, then fetches two remote text files and may show a notice.
''' Clearing deletes the files by wildcard, moves a progress bar through six steps, then re-measures
''' by the same rules the load check uses. Both size routines rely on CookieFolder for the cookie
''' location and FilesLength for summing matched files.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Measuring runs before the network calls, which block while they wait, so the title and
        ' button state are set first.
        Call CookieChk()
        CheckONLINE()


    End Sub

    Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    Public Function GetUserName() As String
        Dim sBuffer As String
        Dim lSize As Integer
        ' The API writes the name followed by a null character; the 50 spaces give it room and
        ' lSize tells it that capacity.
        sBuffer = New String(" ", 50)
        lSize = 50
        ' With two arguments this call resolves to the declared API, not to this parameterless
        ' wrapper.
        GetUserName(sBuffer, lSize)
        ' Keeps only the characters before the first null; for a five-letter name that is the
        ' first five characters of the buffer.
        GetUserName = sBuffer.Substring(0, sBuffer.IndexOf(Chr(0)))
    End Function

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' The bar runs 0 to 6: steps 2 to 4 mark the first three deletions whose folder exists, 5
        ' the start of re-measuring and 6 the end.
        CookieProgress.Maximum = 6
        CookieProgress.Minimum = 0
        CookieProgress.Value = 1

        Dim CookieDIR As New System.IO.DirectoryInfo(CookieFolder())
        If CookieDIR.Exists Then
            ' Once executed, On Error Resume Next stays in force for the rest of this procedure,
            ' so a locked or missing file moves on to the next statement instead of stopping the
            ' clean-up.
            On Error Resume Next
            ' Kill deletes every file in the folder whose name matches the wildcard.
            Kill(CookieFolder() & "\*.txt*")
            CookieProgress.Value = 2
        End If
        Dim LocLowDIR As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\")
        If LocLowDIR.Exists Then
            On Error Resume Next
            Kill(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\jnlp.lst")
            CookieProgress.Value = 3
        End If
        Dim JavaWS As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\")
        If JavaWS.Exists Then
            On Error Resume Next
            Kill(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\*.cache*")
            CookieProgress.Value = 4
        End If
        Dim JavaDir As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\")
        If JavaDir.Exists Then
            On Error Resume Next
            Kill(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\*.trace*")
        End If
        Dim JavaLogsDIR As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\")
        If JavaLogsDIR.Exists Then
            On Error Resume Next
            Kill(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\*.log*")
        End If

        ' Re-measures what is left after deleting, so the title reflects files that could not be
        ' removed.
        Dim TotalOfCache As Single = 0.0

        CookieProgress.Value = 5
        Dim FirstCookieDIR As New System.IO.DirectoryInfo(CookieFolder())
        If FirstCookieDIR.Exists Then
            TotalOfCache += FilesLength(CookieFolder(), "*.txt*") / 1024
        End If
        Dim LocLowFile As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\")
        If LocLowFile.Exists Then
            Dim LocLowSIZE = My.Computer.FileSystem.GetFileInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\jnlp.lst")
            TotalOfCache += LocLowSIZE.Length / 1024
        End If
        Dim SecondJavaWS As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\")
        If SecondJavaWS.Exists Then
            On Error Resume Next
            Dim CacheSIZE = FilesLength(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\", "*.cache*")
            Dim TotalCache As Single
            TotalCache = CacheSIZE / 1024
            ' Cache totals of one kilobyte or less count as zero; 900 bytes gives about 0.88 and
            ' adds nothing, while 3072 bytes adds 3.
            If TotalCache <= 1 Then
                TotalCache = 0
                TotalOfCache += TotalCache
            Else
                TotalOfCache += TotalCache
            End If
        End If
        Dim JavaLogsFile As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\")
        If JavaLogsFile.Exists Then
            On Error Resume Next
            Dim TraceSIZE = FilesLength(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\", "*.trace*")
            Dim TotalTrace As Single
            ' Math.Round rounds halves to even, so 1536 bytes (1.5) becomes 2 and is kept, and
            ' 2560 bytes (2.5) also becomes 2.
            TotalTrace = Math.Round(TraceSIZE / 1024)
            If TotalTrace <= 1 Then
                TotalTrace = 0
                TotalOfCache += TotalTrace
            Else
                TotalOfCache += TotalTrace
            End If
        End If
        Dim JavaLogsFile2 As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\")
        If JavaLogsFile2.Exists Then
            On Error Resume Next
            Dim LogSIZE = FilesLength(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\", "*.log*")
            Dim TotalLog As Single
            ' Log files are rounded but have no one-kilobyte cut-off, so 1024 bytes still adds 1.
            TotalLog = Math.Round(LogSIZE / 1024)
            TotalOfCache += TotalLog
        End If

        CookieProgress.Value = 6
        ' A total of up to one kilobyte is shown as zero, and the button is disabled with its text
        ' changed.
        If TotalOfCache <= 1 Then
            Me.Text = "0 Kb - Made by Alex Sample (Samplenick)" + ResourceAccessor.DevVersion()
            ClearButton.Enabled = False
            ClearButton.Text = "No Files"
        Else
            ' CType formats the Single with the current culture; the cookie and cache parts are
            ' not rounded, so the total may show decimals.
            Me.Text = CType(TotalOfCache, String) + " Kb - Made by Alex Sample (Samplenick)" + ResourceAccessor.DevVersion()
        End If
    End Sub

    Private Sub AboutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutButton.Click
        ' Shows the default instance of the About form without blocking this window.
        About.Show()
    End Sub

    ''' <summary>
    ''' The Cookies special folder; where the system names none, as Mono outside Windows, the folder
    ''' Windows 7 keeps it in under appdata.
    ''' </summary>
    Private Function CookieFolder() As String
        CookieFolder = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
        If CookieFolder = "" Then CookieFolder = Environment.GetEnvironmentVariable("appdata") & "\Microsoft\Windows\Cookies"
    End Function

    ''' <summary>
    ''' The bytes of the files in a folder whose names match a wildcard.
    ''' </summary>
    Private Function FilesLength(ByVal Folder As String, ByVal Pattern As String) As Long
        ' GetFiles searches only this folder, not its subfolders; the sum starts at zero, so a
        ' folder with no match returns 0.
        For Each FoundFile As System.IO.FileInfo In New System.IO.DirectoryInfo(Folder).GetFiles(Pattern)
            FilesLength += FoundFile.Length
        Next
    End Function

    ''' <summary>
    ''' Applies the same size rules as the second half of ClearButton_Click without deleting
    ''' anything; it has no return type and sets no value, so it is called only for its effect on
    ''' the title and button.
    ''' </summary>
    Function CookieChk()
        Dim TotalOfCache As Single = 0.0
        Dim FirstCookieDIR As New System.IO.DirectoryInfo(CookieFolder())
        If FirstCookieDIR.Exists Then
            TotalOfCache += FilesLength(CookieFolder(), "*.txt*") / 1024
        End If
        Dim LocLowFile As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\")
        If LocLowFile.Exists Then
            ' From here on errors are skipped, so a missing list file leaves its size out of the
            ' total.
            On Error Resume Next
            Dim LocLowSIZE = My.Computer.FileSystem.GetFileInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\jnlp.lst")
            TotalOfCache += LocLowSIZE.Length / 1024
        End If
        Dim SecondJavaWS As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\")
        If SecondJavaWS.Exists Then
            On Error Resume Next
            Dim CacheSIZE = FilesLength(Environment.GetEnvironmentVariable("appdata") & "\Sun\Java\Deployment\Cache\https\", "*.cache*")
            Dim TotalCache As Single
            TotalCache = CacheSIZE / 1024
            If TotalCache <= 1 Then
                TotalCache = 0
                TotalOfCache += TotalCache
            Else
                TotalOfCache += TotalCache
            End If
        End If
        Dim JavaLogsFile As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\")
        If JavaLogsFile.Exists Then
            On Error Resume Next
            Dim TraceSIZE = FilesLength(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\", "*.trace*")
            Dim TotalTrace As Single
            TotalTrace = Math.Round(TraceSIZE / 1024)
            If TotalTrace <= 1 Then
                TotalTrace = 0
                TotalOfCache += TotalTrace
            Else
                TotalOfCache += TotalTrace
            End If
        End If
        Dim JavaLogsFile2 As New System.IO.DirectoryInfo(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\")
        If JavaLogsFile2.Exists Then
            On Error Resume Next
            Dim LogSIZE = FilesLength(Environment.GetEnvironmentVariable("userprofile") & "\AppData\LocalLow\Sun\Java\Deployment\log\cache\", "*.log*")
            Dim TotalLog As Single
            TotalLog = Math.Round(LogSIZE / 1024)
            TotalOfCache += TotalLog
        End If
        ' Uses the same one-kilobyte threshold as the clear handler, so the button can start
        ' disabled when the form loads.
        If TotalOfCache <= 1 Then
            Me.Text = "0 Kb - Made by Alex Sample (Samplenick)" + ResourceAccessor.DevVersion()
            ClearButton.Enabled = False
            ClearButton.Text = "No Files"
        Else
            Me.Text = CType(TotalOfCache, String) + " Kb - Made by Alex Sample (Samplenick)" + ResourceAccessor.DevVersion()
        End If
    End Function

    Private Sub OnlineChk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineChk.Click
        ' Shows the default instance of the Settings form.
        Settings.Show()
    End Sub

    Private Function CheckONLINE()
        Dim request As Net.WebRequest = Net.HttpWebRequest.Create("http://updates.example/checkonline.db") 'Change this to your website
        ' From here every failed call is skipped; if a request fails, its response stays Nothing
        ' and the later reads and closes on it fail silently too.
        On Error Resume Next
        Dim response As Net.WebResponse = request.GetResponse() 'Reply from Server
        Dim stream As IO.Stream = response.GetResponseStream() 'stream of data
        Dim sr As New IO.StreamReader(stream) 'Reads the stream of data
        Dim request1 As Net.WebRequest = Net.HttpWebRequest.Create("http://updates.example/ONLINEchk.db") 'Change this your website
        On Error Resume Next
        Dim response1 As Net.WebResponse = request1.GetResponse() 'Reply from Server
        Dim stream1 As IO.Stream = response1.GetResponseStream() 'stream of data
        Dim sr1 As New IO.StreamReader(stream1) 'Reads the stream of data
        ' Only the first line of the second file is used, as a number that decides whether a
        ' notice is shown.
        Dim readvalue As String = sr1.ReadLine().ToString()
        ' CDbl parses the reply with the current culture; a reply it can't read leaves the flag off.
        Dim ShowMessage As Boolean = CDbl(readvalue) > 0
        If ShowMessage Then
            ' The notice is the first line of the first file, read only when the flag is positive;
            ' a reply of 1 shows it, 0 does not.
            MsgBox(sr.ReadLine().ToString(), MsgBoxStyle.Information, "Please Read")
        End If
        ' Both responses are closed whether or not the notice was shown.
        response.Close()
        response1.Close()
    End Function

End Class
