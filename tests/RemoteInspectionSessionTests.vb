''' <summary>RemoteInspectionSession's calls, with the rules that they rest on.</summary>
Public Class RemoteInspectionSessionTests

    ''' <summary>
    ''' xUnit creates this class for each test, so every test starts from a new session that has
    ''' never been started.
    ''' </summary>
    Private ReadOnly session As New SmartGlassesInspection.RemoteInspectionSession()
    ''' <summary>
    ''' Every raised event is stored as a string, so each test checks both which events fired and
    ''' their order.
    ''' </summary>
    Private ReadOnly events As New List(Of String)

    Public Sub New()
        AddHandler session.SessionStarted, Sub(name) events.Add("started " & name)
        AddHandler session.SessionStopped, Sub() events.Add("stopped")
        AddHandler session.VideoQualityChanged, Sub(quality) events.Add("quality " & quality)
        AddHandler session.FrameRateChanged, Sub(fps) events.Add("rate " & fps)
        AddHandler session.MessageReceived, Sub(sender, message) events.Add(sender & ": " & message)
        AddHandler session.AnnotationAdded, Sub(kind, position) events.Add(kind & " " & position.X & "," & position.Y)
    End Sub

    <Fact>
    Public Sub StartingAndStoppingASession()
        ' Stopping before any start raises nothing, and a second start during a session is
        ' ignored. That is why only "started Sato" and one "stopped" appear and the expert stays
        ' Sato.
        session.StopSession()
        session.StartSession("Sato")
        Assert.Equal("Connected", session.ConnectionStatus)
        session.StartSession("Kato")
        Assert.Equal("Sato", session.CurrentExpert)
        session.StopSession()
        Assert.False(session.IsSessionActive)
        Assert.Equal("Disconnected", session.ConnectionStatus)
        Assert.Equal({"started Sato", "stopped"}, events)
    End Sub

    <Fact>
    Public Sub OnlyASessionSendsMessages()
        ' Before a session, SendMessage raises nothing, but DisplayMessage still raises a "System"
        ' message tagged "[EXPERT - name]". Sent messages are tagged "[INSPECTOR]".
        session.SendMessage("early")
        session.DisplayMessage("Sato", "look left")
        session.StartSession("Sato")
        session.SendMessage("done")
        Assert.Equal({"System: [EXPERT - Sato] look left", "started Sato", "System: [INSPECTOR] done"}, events)
    End Sub

    <Fact>
    Public Sub AnnotationsAreRaisedAndLoggedInASession()
        ' annotations.log is only appended to, so lines already there are counted first. The
        ' annotation made outside a session adds no line and raises no event.
        Dim before = If(IO.File.Exists("annotations.log"), IO.File.ReadAllLines("annotations.log").Length, 0)
        session.AddAnnotation("Arrow", 1, 2)
        session.StartSession("Sato")
        session.AddAnnotation("Circle", 640, 360)
        Dim lines = IO.File.ReadAllLines("annotations.log")
        Assert.Equal(before + 1, lines.Length)
        Assert.EndsWith(": Annotation 'Circle' at X=640, Y=360", lines.Last())
        Assert.Equal({"started Sato", "Circle 640,360"}, events)
    End Sub

    <Fact>
    Public Sub QualityAndFrameRateIgnoreValuesOutOfRange()
        ' Of the values tried, 1080 and 1 are taken and 1081 and 0 are dropped without an event.
        ' For FrameRate, 60 and 1 are taken and 61 and 0 are dropped.
        For Each quality In {1080, 1081, 0, 1}
            session.VideoQuality = quality
        Next
        For Each fps In {60, 61, 0, 1}
            session.FrameRate = fps
        Next
        Assert.Equal({"quality 1080", "quality 1", "rate 60", "rate 1"}, events)
        Assert.Equal(1, session.VideoQuality)
    End Sub

    <Fact>
    Public Sub VoiceCommandsKeepTheCeilingAndTheFloor()
        ' Commands match regardless of case, and a spoken start uses the expert "John Doe".
        ' Quality moves by 180. The third increase at 1080 raises nothing, while the fifth
        ' decrease at 360 raises 360 again. "hello" is ignored.
        For Each spoken In {"Start Session", "increase quality", "increase quality", "increase quality", "hello",
                             "decrease quality", "decrease quality", "decrease quality", "decrease quality", "decrease quality", "end session"}
            session.ProcessVoiceCommand(spoken)
        Next
        Assert.Equal({"started John Doe", "quality 900", "quality 1080", "quality 900", "quality 720", "quality 540",
                      "quality 360", "quality 360", "stopped"}, events)
        Assert.Equal(360, session.VideoQuality)
    End Sub

    <Fact>
    Public Sub ScreenshotIsA720pPngInASession()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "test_screenshot.png")
        IO.File.Delete(path)
        ' Outside a session the capture returns False and writes no file. Inside one it writes a
        ' 1280 by 720 PNG.
        Assert.False(session.CaptureScreenshot(path))
        Assert.False(IO.File.Exists(path))
        session.StartSession("Sato")
        Assert.True(session.CaptureScreenshot(path))
        Using image = Drawing.Image.FromFile(path)
            Assert.Equal(New Drawing.Size(1280, 720), image.Size)
            Assert.Equal(Drawing.Imaging.ImageFormat.Png, image.RawFormat)
        End Using
    End Sub

    <Fact>
    Public Sub DeviceReadingsAndBrightness()
        Dim info = Text.RegularExpressions.Regex.Match(session.GetDeviceInfo(), "^Device: SmartGlasses v1\.2 \| Battery: (\d+)% \| FW: 2\.1\.0$")
        Assert.InRange(CInt(info.Groups(1).Value), 0, 100)
        Assert.InRange(session.GetBatteryLevel(), 0, 100)
        ' Brightness accepts 0 and 100 and refuses -1 and 101.
        Assert.Equal({True, True, False, False}, {session.AdjustBrightness(0), session.AdjustBrightness(100), session.AdjustBrightness(-1), session.AdjustBrightness(101)})
    End Sub

    <Fact>
    Public Sub TransmitDataNeedsTheNetwork()
        Assert.Equal(New Microsoft.VisualBasic.Devices.Network().IsAvailable, session.TransmitData("inspection report with readings"))
    End Sub

    <Fact>
    Public Sub UptimeCountsFromTheCurrentSession()
        Assert.Equal(TimeSpan.Zero, session.GetUptime())
        Dim clock = Diagnostics.Stopwatch.StartNew()
        session.StartSession("Sato")
        ' Right after StartSession returns, uptime must already be at least one second and at most
        ' the time the stopwatch has run.
        Assert.InRange(session.GetUptime(), TimeSpan.FromSeconds(1), clock.Elapsed)
        session.StopSession()
        Assert.Equal(TimeSpan.Zero, session.GetUptime())
        session.StartSession("Kato")
        ' The upper bound is the total elapsed time minus one second, so uptime must count only
        ' from the second start and not carry the first session's time.
        Assert.InRange(session.GetUptime(), TimeSpan.FromSeconds(1), clock.Elapsed - TimeSpan.FromSeconds(1))
    End Sub

End Class
