''' <summary>
''' The start: no argument opens DraveVik's Form7, "subscriber" the subscriber editor and
''' "inspection" runs the RemoteInspectionSession example (a second argument names the expert).
''' </summary>
Module Program

    <STAThread>
    Sub Main(args As String())
        Select Case If(args.Length > 0, args(0), "")
            Case "subscriber"
                Application.Run(New SubscriberMaintenance.SubscriberEditor())
            Case "inspection"
                RunInspection(If(args.Length > 1, args(1), "John Doe"))
            Case Else
                Application.Run(New DraveVik.Form7())
        End Select
    End Sub

    ''' <summary>
    ''' Prints every event of a session, runs one inspection, then passes each line of standard
    ''' input to ProcessVoiceCommand.
    ''' </summary>
    Private Sub RunInspection(expertName As String)
        Dim session As New SmartGlassesInspection.RemoteInspectionSession()
        AddHandler session.SessionStarted, Sub(name) Console.WriteLine($"Event SessionStarted: {name}")
        AddHandler session.SessionStopped, Sub() Console.WriteLine("Event SessionStopped")
        AddHandler session.VideoQualityChanged, Sub(quality) Console.WriteLine($"Event VideoQualityChanged: {quality}p")
        AddHandler session.FrameRateChanged, Sub(rate) Console.WriteLine($"Event FrameRateChanged: {rate}fps")
        AddHandler session.MessageReceived, Sub(sender, message) Console.WriteLine($"Event MessageReceived: {sender}: {message}")
        AddHandler session.AnnotationAdded, Sub(kind, position) Console.WriteLine($"Event AnnotationAdded: {kind} at {position}")
        AddHandler session.ConnectionStatusUpdated, Sub(status) Console.WriteLine($"Event ConnectionStatusUpdated: {status}")

        session.StartSession(expertName)
        session.SendMessage("Inspection started.")
        session.AddAnnotation("Arrow", 640, 360)
        session.CaptureScreenshot("screenshot.png")
        Console.WriteLine(session.GetDeviceInfo())
        Dim command = Console.ReadLine()
        Do While command IsNot Nothing
            session.ProcessVoiceCommand(command)
            command = Console.ReadLine()
        Loop
        Console.WriteLine($"Uptime: {session.GetUptime()}")
        session.StopSession()
    End Sub

End Module
