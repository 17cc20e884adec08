''' <summary>
''' The jobs through Form1 as the program loads it, each test on a profile of its own laid out as
''' on Windows under the userprofile and appdata variables.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Form1's text is a number followed by this suffix, so each test checks its title as the
    ''' expected number and then Title.
    ''' </summary>
    Private Const Title As String = " Kb - Made by Alex Sample (Samplenick) 1.0.1.0"
    Private Const Cookies As String = "AppData/Roaming/Microsoft/Windows/Cookies/"
    Private Const Java As String = "AppData/LocalLow/Sun/Java/"

    ''' <summary>
    ''' Each test gets a new instance of this class, so each test gets its own empty random folder
    ''' under the temp path, and Dispose deletes it again.
    ''' </summary>
    Private ReadOnly profile As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Private ReadOnly form As New Delete_My_Cookies.Form1()

    Public Sub New()
        ' These variables are set for the whole process, so Form1 finds its cookie and Java
        ' folders inside profile, and the roaming folder sits under the same root.
        Environment.SetEnvironmentVariable("userprofile", profile)
        Environment.SetEnvironmentVariable("appdata", IO.Path.Combine(profile, "AppData/Roaming"))
        ' Nothing listens here, so the announcement request fails unless a test serves it.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:9")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed before the folder is deleted.
        form.Dispose()
        IO.Directory.Delete(profile, True)
    End Sub

    Private Sub Put(ByVal path As String, Optional ByVal size As Integer = 1)
        ' Parent folders are created first. The file holds size zero bytes, so the default gives
        ' one byte and a size of 0 gives New Byte(-1) {}, an empty file.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.Combine(profile, path)))
        IO.File.WriteAllBytes(IO.Path.Combine(profile, path), New Byte(size - 1) {})
    End Sub

    ''' <summary>
    ''' Shows the form, so that it loads, and returns the message of a Please Read box shown
    ''' meanwhile, closing it, or Nothing. Mono's message box keeps its text in msgbox_text.
    ''' </summary>
    Private Function Start() As String
        Dim message As String = Nothing
        ' If Load shows a modal message box, the box's message loop still fires these ticks. The
        ' timer finds the box within about 50 ms, reads its text and closes it, which lets Show
        ' return.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        If box.Text = "Please Read" Then
                                            message = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                                            box.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        form.Show()
        ' Disposing the timer once Show returns stops any later tick from closing some other box.
        closer.Dispose()
        Return message
    End Function

    Private Function FormControl(ByVal name As String) As Control
        ' The lookup is by control name, and a missing name gives Nothing.
        Return form.Controls(name)
    End Function

    <Fact>
    Public Sub StartMeasuresCookiesAndJavaCachesInKb()
        ' No server listens, so this also shows that a failed announcement is passed over.
        Put(Cookies & "a.txt", 2048) : Put(Cookies & "b.txt", 2048) : Put(Cookies & "c.txt", 2048) : Put(Cookies & "index.dat")
        ' The files besides index.dat add up to 3×2048 + 1024 + 3072 + 3072 + 2048 = 15360 bytes,
        ' which is 15 × 1024, the number expected in the title.
        Put(Java & "jnlp.lst", 1024)
        Put("AppData/Roaming/Sun/Java/Deployment/Cache/https/x.cache", 3072)
        Put(Java & "Deployment/log/x.trace", 3072)
        Put(Java & "Deployment/log/cache/x.log", 2048)
        ' The proxy points at port 9, so the announcement request fails and no box appears.
        Assert.Null(Start())
        Assert.Equal("15" & Title, form.Text)
        Assert.True(FormControl("ClearButton").Enabled)
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub StartWithNothingToDeleteShowsNoFiles(ByVal afterDelete As Boolean)
        ' After Delete Cookies the Java folder stays and its jnlp.lst is gone.
        If afterDelete Then IO.Directory.CreateDirectory(IO.Path.Combine(profile, Java))
        ' Any box is closed and its text ignored; only the counts matter here.
        Start()
        Assert.Equal("0" & Title, form.Text)
        Assert.False(FormControl("ClearButton").Enabled)
        Assert.Equal("No Files", FormControl("ClearButton").Text)
    End Sub

    <Fact>
    Public Sub DeleteCookiesRemovesCookiesAndJavaCaches()
        Put(Cookies & "a.txt") : Put(Cookies & "b.txt") : Put(Cookies & "index.dat")
        Put(Java & "jnlp.lst", 2048)
        Put("AppData/Roaming/Sun/Java/Deployment/Cache/https/x.cache")
        Put(Java & "Deployment/log/x.trace")
        Put(Java & "Deployment/log/cache/x.log")
        Start()
        CType(FormControl("ClearButton"), Button).PerformClick()
        ' Every file except index.dat is removed, including jnlp.lst and the roaming Sun cache.
        Assert.Equal({IO.Path.Combine(profile, Cookies & "index.dat")}, IO.Directory.GetFiles(profile, "*", IO.SearchOption.AllDirectories))
        ' The value 6 equals the number of files the previous assertion shows removed.
        Assert.Equal(6, CType(FormControl("CookieProgress"), ProgressBar).Value)
        Assert.Equal("0" & Title, form.Text)
        Assert.False(FormControl("ClearButton").Enabled)
        Assert.Equal("No Files", FormControl("ClearButton").Text)
    End Sub

    <Theory, InlineData("1", "Read me"), InlineData("0", Nothing)>
    Public Sub AnnouncementShowsOnlyAboveZero(ByVal number As String, ByVal shown As String)
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(profile, "updates")).FullName
        ' ONLINEchk.db carries the number and checkonline.db the message. The cases show that "1"
        ' shows the message and "0" shows nothing.
        IO.File.WriteAllText(IO.Path.Combine(folder, "ONLINEchk.db"), number & vbCrLf)
        IO.File.WriteAllText(IO.Path.Combine(folder, "checkonline.db"), "Read me" & vbCrLf)
        ' Port 0 lets the system pick a free port.
        Dim server As Net.Sockets.TcpListener = UpdateServer.Start(0, folder)
        ' The stub serves by the last path segment only, so the host in the announcement URL does
        ' not matter. The next test's constructor sets the dead proxy again.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(server.LocalEndpoint, Net.IPEndPoint).Port)
        Try
            Assert.Equal(shown, Start())
        Finally
            ' Stopping the listener makes the server thread's wait for a client throw, and the
            ' server ends its loop there.
            server.Stop()
        End Try
        Assert.Equal("0" & Title, form.Text)
    End Sub

    <Fact>
    Public Sub AboutOpensAndItsOkClosesItAlone()
        Start()
        CType(FormControl("AboutButton"), Button).PerformClick()
        Dim about As Form = Application.OpenForms("About")
        Assert.NotNull(about)
        ' Closing About must leave Form1 itself open.
        CType(about.Controls("CloseButton"), Button).PerformClick()
        Assert.Null(Application.OpenForms("About"))
        Assert.Same(form, Application.OpenForms("Form1"))
    End Sub

    <Fact>
    Public Sub SettingsOpensFixedInSize()
        Start()
        CType(FormControl("OnlineChk"), Button).PerformClick()
        Dim settings As Form = Application.OpenForms("Settings")
        Assert.IsType(Of Delete_My_Cookies.Settings)(settings)
        ' Equal minimum and maximum sizes keep the window from being resized.
        Assert.Equal(settings.MinimumSize, settings.MaximumSize)
        settings.Close()
    End Sub

    <Fact>
    Public Sub GetUserNameGivesLoginName()
        Assert.Equal(Environment.UserName, form.GetUserName())
    End Sub
End Class
