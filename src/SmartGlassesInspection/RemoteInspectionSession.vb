' Models a remote inspection session between an inspector and a named expert. StartSession and
' StopSession switch the active flag and the connection status, and most other actions check that
' flag before doing anything. State changes reach listeners through events. Messages from either
' side go through NotifyMessage and arrive as MessageReceived. ProcessVoiceCommand maps spoken
' phrases onto the same public members, so their checks and setter ranges still apply. The video
' stream, brightness, battery and motion are simulated with console output, delays and random
' numbers.
Imports System.IO
Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace SmartGlassesInspection
    Public Class RemoteInspectionSession
        Private _isSessionActive As Boolean = False
        Private _currentExpert As String = "None"
        Private _videoQuality As Integer = 720
        Private _frameRate As Integer = 30
        Private _connectionStatus As String = "Disconnected"
        ''' <summary>
        ''' Set only by StartSession and read only by GetUptime while a session is active; before
        ''' the first session it holds the default DateTime.
        ''' </summary>
        Private _sessionStart As DateTime

        Public Event SessionStarted(ByVal expertName As String)
        Public Event SessionStopped()
        Public Event VideoQualityChanged(ByVal newQuality As Integer)
        Public Event FrameRateChanged(ByVal newFrameRate As Integer)
        Public Event MessageReceived(ByVal sender As String, ByVal message As String)
        Public Event AnnotationAdded(ByVal annotationType As String, ByVal position As Point)
        Public Event ConnectionStatusUpdated(ByVal status As String)

        Public ReadOnly Property IsSessionActive() As Boolean
            Get
                Return _isSessionActive
            End Get
        End Property

        Public ReadOnly Property CurrentExpert() As String
            Get
                Return _currentExpert
            End Get
        End Property

        Public Property VideoQuality() As Integer
            Get
                Return _videoQuality
            End Get
            Set(ByVal value As Integer)
                ' Values from 1 to 1080 are accepted. Anything else is dropped silently: the old
                ' quality stays and no event is raised, so a caller can tell a rejected value only
                ' by reading the property back.
                If value > 0 AndAlso value <= 1080 Then
                    _videoQuality = value
                    RaiseEvent VideoQualityChanged(value)
                End If
            End Set
        End Property

        Public Property FrameRate() As Integer
            Get
                Return _frameRate
            End Get
            Set(ByVal value As Integer)
                ' The same silent-reject rule applies here, with a range of 1 to 60.
                If value > 0 AndAlso value <= 60 Then
                    _frameRate = value
                    RaiseEvent FrameRateChanged(value)
                End If
            End Set
        End Property

        Public ReadOnly Property ConnectionStatus() As String
            Get
                Return _connectionStatus
            End Get
        End Property

        ''' <summary>
        ''' A second call while active only logs and returns, so the running session keeps its
        ''' expert and start time. The stream starts with the quality and frame rate current at this
        ''' moment, and SessionStarted is raised only after the one-second initialisation delay.
        ''' </summary>
        Public Sub StartSession(ByVal expertName As String)
            If _isSessionActive Then
                Console.WriteLine("Session already active.")
                Return
            End If

            _isSessionActive = True
            _currentExpert = expertName
            _connectionStatus = "Connected"
            _sessionStart = DateTime.Now
            
            InitializeVideoStream()
            SendConnectionMessage("Session started by inspector.")
            
            RaiseEvent SessionStarted(expertName)
            Console.WriteLine($"Session started with expert: {expertName}")
        End Sub

        ''' <summary>
        ''' Teardown runs while the session still counts as active; the flag, expert and status are
        ''' reset only afterwards, just before SessionStopped is raised.
        ''' </summary>
        Public Sub StopSession()
            If Not _isSessionActive Then
                Console.WriteLine("No active session to stop.")
                Return
            End If

            TerminateVideoStream()
            SendConnectionMessage("Session ended by inspector.")
            
            _isSessionActive = False
            _currentExpert = "None"
            _connectionStatus = "Disconnected"
            
            RaiseEvent SessionStopped()
            Console.WriteLine("Session stopped.")
        End Sub

        ''' <summary>
        ''' Unlike DisplayMessage, this is refused when no session is active; the prefix is the only
        ''' mark that the inspector wrote the text.
        ''' </summary>
        Public Sub SendMessage(ByVal message As String)
            If Not _isSessionActive Then
                Console.WriteLine("Cannot send message. No active session.")
                Return
            End If

            Dim fullMessage = $"[INSPECTOR] {message}"
            NotifyMessage(fullMessage)
        End Sub

        ''' <summary>
        ''' There is no session check here, so expert messages are forwarded even while
        ''' disconnected.
        ''' </summary>
        Public Sub DisplayMessage(ByVal expertName As String, ByVal message As String)
            Dim fullMessage = $"[EXPERT - {expertName}] {message}"
            NotifyMessage(fullMessage)
        End Sub

        Public Sub AddAnnotation(ByVal annotationType As String, ByVal x As Integer, ByVal y As Integer)
            If Not _isSessionActive Then
                Console.WriteLine("Cannot add annotation. No active session.")
                Return
            End If

            Dim position = New Point(x, y)
            ' Listeners see the annotation before it is written to the log, so an exception from
            ' the log write surfaces after the event has already fired.
            RaiseEvent AnnotationAdded(annotationType, position)
            LogAnnotation(annotationType, position)
            Console.WriteLine($"Annotation added: {annotationType} at ({x}, {y})")
        End Sub

        Public Sub ProcessVoiceCommand(ByVal command As String)
            ' Matching ignores case but is otherwise exact, so extra spaces or words fall through
            ' to Case Else.
            Dim lowerCommand = command.ToLower()

            ' Example voice commands
            Select Case lowerCommand
                Case "start session"
                    If Not _isSessionActive Then
                        StartSession("John Doe")
                    Else
                        Console.WriteLine("Session already in progress.")
                    End If
                Case "end session"
                    If _isSessionActive Then
                        StopSession()
                    Else
                        Console.WriteLine("No active session to end.")
                    End If
                Case "increase quality"
                    ' This goes through the setter. From 720 the result is 900 and is kept. From
                    ' 1080 the sum 1260 is out of range and ignored, so the message reports the
                    ' unchanged 1080.
                    VideoQuality += 180
                    Console.WriteLine($"Video quality increased to {_videoQuality}p")
                ' From 720 this gives 540; from 480 or 360 the floor yields 360.
                Case "decrease quality"
                    ' The floor of 360 is applied before the setter, so the event tells the
                    ' quality that is kept.
                    VideoQuality = Math.Max(VideoQuality - 180, 360)
                    Console.WriteLine($"Video quality decreased to {_videoQuality}p")
                Case Else
                    Console.WriteLine($"Unrecognized voice command: {command}")
            End Select
        End Sub

        Private Sub NotifyMessage(ByVal message As String)
            ' Every message, whoever wrote it, reaches listeners with the sender "System"; the
            ' real author appears only in the prefixed text.
            RaiseEvent MessageReceived("System", message)
        End Sub

        Private Sub LogAnnotation(ByVal annotationType As String, ByVal position As Point)
            ' Appends to annotations.log in the current working directory, creating the file if
            ' needed; the writer is closed again after each line.
            Using writer = New StreamWriter("annotations.log", True)
                writer.WriteLine($"{DateTime.Now}: Annotation '{annotationType}' at X={position.X}, Y={position.Y}")
            End Using
        End Sub

        Private Sub InitializeVideoStream()
            ' Simulate video stream initialization
            Console.WriteLine($"Initializing video stream at {_videoQuality}p {_frameRate}fps...")
            ' Blocks the calling thread, so StartSession does not return for at least a second.
            Thread.Sleep(1000) ' Simulate delay
            Console.WriteLine("Video stream initialized.")
        End Sub

        Private Sub TerminateVideoStream()
            ' Simulate video stream termination
            Console.WriteLine("Terminating video stream...")
            Thread.Sleep(500) ' Simulate delay
            Console.WriteLine("Video stream terminated.")
        End Sub

        ''' <summary>
        ''' Neither caller looks at the returned value.
        ''' </summary>
        Private Function SendConnectionMessage(ByVal message As String) As Boolean
            Try
                Console.WriteLine($"Sent system message: {message}")
                Return True
            Catch ex As Exception
                Console.WriteLine($"Failed to send connection message: {ex.Message}")
                Return False
            End Try
        End Function

        Public Function CaptureScreenshot(ByVal filename As String) As Boolean
            If Not _isSessionActive Then
                Console.WriteLine("Cannot capture screenshot. No active session.")
                Return False
            End If

            Try
                ' The image is always 1280 by 720, whatever VideoQuality holds. The Graphics
                ' object and font are disposed before Save. Any exception, such as one from an
                ' invalid path, is logged and reported as False.
                Using bmp = New Bitmap(1280, 720) ' 720p
                    Using g = Graphics.FromImage(bmp), font = New Font("Arial", 20)
                        g.Clear(Color.Black) ' Placeholder
                        g.DrawString("Captured Feed", font, Brushes.White, New Point(10, 10))
                    End Using
                    bmp.Save(filename, ImageFormat.Png)
                End Using
                Console.WriteLine($"Screenshot saved to {filename}")
                Return True
            Catch ex As Exception
                Console.WriteLine($"Error capturing screenshot: {ex.Message}")
                Return False
            End Try
        End Function

        Private Function IsNetworkAvailable() As Boolean
            ' Uses the Visual Basic My namespace to ask whether any network connection is up.
            Return My.Computer.Network.IsAvailable
        End Function

        Public Function GetBatteryLevel() As Integer
            ' Simulate battery level
            Dim rng = New Random()
            Return rng.Next(0, 101)
        End Function

        Public Function GetUptime() As TimeSpan
            If Not _isSessionActive Then
                Return TimeSpan.Zero
            End If

            ' Measured from the moment StartSession marked the current session active.
            Return DateTime.Now - _sessionStart
        End Function

        Public Function AdjustBrightness(ByVal level As Integer) As Boolean
            ' Accepts 0 to 100 inclusive; nothing is stored, so the level is not remembered
            ' between calls.
            If level < 0 Or level > 100 Then
                Console.WriteLine("Brightness level must be between 0 and 100.")
                Return False
            End If

            ' Simulate brightness adjustment
            Console.WriteLine($"Brightness adjusted to {level}%")
            Return True
        End Function

        Public Function DetectMotionLevel() As Boolean
            ' Simulate motion detection
            Dim rng = New Random()
            ' Each call has roughly an even chance of returning True.
            Return rng.NextDouble() > 0.5 ' Return true if motion detected
        End Function

        Public Function TransmitData(ByVal data As String) As Boolean
            If Not IsNetworkAvailable() Then
                Console.WriteLine("Network not available.")
                Return False
            End If

            ' At most the first 20 characters are shown. Math.Min keeps Substring in range, so a
            ' 5-character string prints all 5. There is no session check, only the network check
            ' above.
            Console.WriteLine($"Transmitting data: {data.Substring(0, Math.Min(20, data.Length))}...")
            Thread.Sleep(500) ' Simulate delay
            Console.WriteLine("Data transmitted successfully.")
            Return True
        End Function

        ''' <summary>
        ''' The battery figure comes from GetBatteryLevel, so it can differ on every call.
        ''' </summary>
        Public Function GetDeviceInfo() As String
            ' Simulate retrieving device information
            Return $"Device: SmartGlasses v1.2 | Battery: {GetBatteryLevel()}% | FW: 2.1.0"
        End Function
    End Class
End Namespace
