' Stand-in for System.IO.Ports.SerialPort, compiled in only where the build is not on Windows: Mono's
' SerialPort can't open a pseudo-terminal and never raises DataReceived. PortName is opened as a file
' in the working folder, so "COM3" is the null-modem link that stubs/nullmodem makes, and a background
' reader raises DataReceived when bytes arrive. Text is ASCII, as SerialPort's default.
Namespace Global.System.IO.Ports

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    Public Class SerialPort
        Inherits ComponentModel.Component

        Public Property PortName As String = "COM1"
        Public Event DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Private Stream As FileStream
        Private Reader As Threading.Thread
        Private Received As New List(Of Byte)

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Stream IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            Stream = New FileStream(PortName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            Reader = New Threading.Thread(AddressOf Read) With {.IsBackground = True}
            Reader.Start(Stream)
        End Sub

        Public Sub Close()
            If Stream Is Nothing Then Return
            Dim Closing As FileStream = Stream
            Stream = Nothing
            Reader.Join()
            Closing.Close()
        End Sub

        Public Sub Write(ByVal text As String)
            Dim Bytes() As Byte = Global.System.Text.Encoding.ASCII.GetBytes(text)
            Stream.Write(Bytes, 0, Bytes.Length)
            Stream.Flush()
        End Sub

        Public Function ReadExisting() As String
            SyncLock Received
                ReadExisting = Text.Encoding.ASCII.GetString(Received.ToArray())
                Received.Clear()
            End SyncLock
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shared Function GetPortNames() As String()
            Return Directory.GetFiles(".", "COM*").Select(Function(F) Path.GetFileName(F)).Where(Function(F) F Like "COM#*" AndAlso F.Substring(3).All(AddressOf Char.IsDigit)).ToArray()
        End Function

        <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
        Private Structure PollFd
            Public Fd As Integer
            Public Events As Short
            Public Revents As Short
        End Structure

        <Runtime.InteropServices.DllImport("libc")>
        Private Shared Function poll(ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer
        End Function

        ''' <summary>
        ''' Waits at most 100 ms at a time for bytes, so Close can stop it without a read left pending.
        ''' </summary>
        Private Sub Read(ByVal Port As Object)
            Dim Buffer(4095) As Byte
            Dim Fd As New PollFd With {.Fd = CInt(CType(Port, FileStream).SafeFileHandle.DangerousGetHandle()), .Events = 1}
            While Stream Is Port
                If poll(Fd, 1, 100) > 0 AndAlso (Fd.Revents And 1) <> 0 Then
                    Dim Count As Integer = CType(Port, FileStream).Read(Buffer, 0, Buffer.Length)
                    SyncLock Received
                        Received.AddRange(Buffer.Take(Count))
                    End SyncLock
                    RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs())
                End If
            End While
        End Sub
    End Class
End Namespace
