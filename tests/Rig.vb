<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Makes and shows the main window as the program does (My.Forms), and pumps its messages.
''' </summary>
Friend Module Rig

    Public ReadOnly Property Settings As SkyChartIII_AP_Mount.My.MySettings
        Get
            Return SkyChartIII_AP_Mount.My.MySettings.Default
        End Get
    End Property

    Public Function ShowMain() As FormMain
        Dim Form As FormMain = SkyChartIII_AP_Mount.My.MyProject.Forms.FormMain
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    ''' <summary>
    ''' Pumps messages until the condition holds or 5 s have passed, then asserts it.
    ''' </summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean))
        Dim Clock = Stopwatch.StartNew()
        While Not Condition() AndAlso Clock.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(Condition())
    End Sub
End Module

''' <summary>
''' Null-modem pairs from stubs/nullmodem in a folder of their own, made the working folder.
''' </summary>
Public Class NullModem
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Previous As String = Environment.CurrentDirectory
    Private ReadOnly Script As Process

    Public Sub New(ByVal ParamArray Names() As String)
        Directory.CreateDirectory(Folder)
        Script = Process.Start(New ProcessStartInfo("bash", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "nullmodem") & " " & String.Join(" ", Names)) With {.WorkingDirectory = Folder, .UseShellExecute = False})
        Environment.CurrentDirectory = Folder
        WaitFor(Function() Names.All(Function(Name) File.Exists(Name) AndAlso File.Exists(Name & ".far")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Previous
        Process.Start("kill", CStr(Script.Id)).WaitForExit()
        Script.WaitForExit()
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' The far end of a null-modem pair, where the planetarium program or the mount would be.
''' </summary>
Public Class FarEnd
    Implements IDisposable

    Private ReadOnly Stream As FileStream
    Private ReadOnly Text As New Text.StringBuilder

    Public Sub New(ByVal Name As String)
        Stream = New FileStream(Name & ".far", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Dim Reader As New Threading.Thread(AddressOf Read) With {.IsBackground = True}
        Reader.Start()
    End Sub

    Public ReadOnly Property Received As String
        Get
            SyncLock Text
                Return Text.ToString()
            End SyncLock
        End Get
    End Property

    Public Sub Write(ByVal Data As String)
        Stream.Write(Global.System.Text.Encoding.ASCII.GetBytes(Data), 0, Data.Length)
        Stream.Flush()
    End Sub

    Private Sub Read()
        Dim Buffer(255) As Byte
        Try
            Dim Count As Integer = Stream.Read(Buffer, 0, Buffer.Length)
            While Count > 0
                SyncLock Text
                    Text.Append(Global.System.Text.Encoding.ASCII.GetString(Buffer, 0, Count))
                End SyncLock
                Count = Stream.Read(Buffer, 0, Buffer.Length)
            End While
        Catch ex As IOException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Stream.Dispose()
    End Sub
End Class
