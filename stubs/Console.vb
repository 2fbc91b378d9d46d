' Stand-in for the Windows console window, which can't be had here: the window and buffer sizes
' are only kept, the largest size is the terminal's (80 by 25 when output is redirected), and the
' rest hands on to System.Console.
Friend Class Console
    ''' <summary>
    ''' Reading these gives 0 until they are set, whereas System.Console reports the real window and
    ''' buffer size.
    ''' </summary>
    Public Shared Property WindowWidth As Integer
    Public Shared Property WindowHeight As Integer
    Public Shared Property BufferWidth As Integer
    Public Shared Property BufferHeight As Integer

    Public Shared ReadOnly Property LargestWindowWidth As Integer
        Get
            Return If(System.Console.IsOutputRedirected, 80, System.Console.WindowWidth)
        End Get
    End Property

    Public Shared ReadOnly Property LargestWindowHeight As Integer
        Get
            Return If(System.Console.IsOutputRedirected, 25, System.Console.WindowHeight)
        End Get
    End Property

    Public Shared Property BackgroundColor As ConsoleColor
        Get
            Return System.Console.BackgroundColor
        End Get
        Set(value As ConsoleColor)
            System.Console.BackgroundColor = value
        End Set
    End Property

    Public Shared Property ForegroundColor As ConsoleColor
        Get
            Return System.Console.ForegroundColor
        End Get
        Set(value As ConsoleColor)
            System.Console.ForegroundColor = value
        End Set
    End Property

    Public Shared Property Title As String
        Get
            Return System.Console.Title
        End Get
        Set(value As String)
            System.Console.Title = value
        End Set
    End Property

    Public Shared Sub SetWindowPosition(left As Integer, top As Integer)
        System.Console.SetWindowPosition(left, top)
    End Sub

    Public Shared Sub WriteLine()
        System.Console.WriteLine()
    End Sub

    Public Shared Sub WriteLine(value As String)
        System.Console.WriteLine(value)
    End Sub

    Public Shared Sub WriteLine(format As String, ParamArray arg() As Object)
        System.Console.WriteLine(format, arg)
    End Sub

    Public Shared Function ReadLine() As String
        Return System.Console.ReadLine()
    End Function
End Class
