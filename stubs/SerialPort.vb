' Stand-in for System.IO.Ports.SerialPort, compiled into TellaNor only off Windows (see
' TellaNor.vbproj). Mono's own SerialPort never raises DataReceived and cannot open a
' pseudo-terminal, so this one opens the port path as a file, reads it on a thread of its own
' and raises DataReceived when bytes arrive. Only the members TellaNor uses are here.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Class SerialPort
        Public Property BaudRate As Integer
        Public Property PortName As String
        Public Event DataReceived As SerialDataReceivedEventHandler

        Private InStream As FileStream
        Private OutStream As FileStream
        Private Reader As Thread
        Private Closing As Boolean
        Private ReadOnly Received As New Queue(Of Byte)

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public Fd As Integer
            Public Events As Short
            Public REvents As Short
        End Structure

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function poll(ByRef fds As PollFd, ByVal nfds As UInteger, ByVal timeout As Integer) As Integer
        End Function

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function tcflush(ByVal fd As Integer, ByVal queue As Integer) As Integer
        End Function

        Public Sub New(ByVal container As IContainer)
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return InStream IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock Received
                    Return Received.Count
                End SyncLock
            End Get
        End Property

        Public Sub Open()
            If IsOpen Then Throw New InvalidOperationException("The port is already open.")
            InStream = New FileStream(PortName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            OutStream = New FileStream(PortName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            ' A port opened on Windows starts with empty buffers: drop what already waits (TCIFLUSH).
            tcflush(CInt(InStream.SafeFileHandle.DangerousGetHandle()), 0)
            Closing = False
            Reader = New Thread(AddressOf ReadLoop) With {.IsBackground = True}
            Reader.Start()
        End Sub

        ' The reader waits in poll with a short time-out, so Close can stop it before it takes
        ' any byte meant for the next Open.
        ' Close gives a reader that is inside DataReceived (waiting on the thread that closes) a
        ' second, then goes on; that reader ends once its handler returns.
        Private Sub ReadLoop()
            Dim Buffer(255) As Byte
            Dim Fd As New PollFd With {.Fd = CInt(InStream.SafeFileHandle.DangerousGetHandle()), .Events = 1}
            Do Until Closing OrElse Reader IsNot Thread.CurrentThread
                Fd.REvents = 0
                If poll(Fd, 1, 50) > 0 AndAlso Not Closing Then
                    Dim N As Integer = InStream.Read(Buffer, 0, Buffer.Length)
                    If N > 0 Then
                        SyncLock Received
                            For I = 0 To N - 1
                                Received.Enqueue(Buffer(I))
                            Next
                        End SyncLock
                        RaiseEvent DataReceived(Me, Nothing)
                    End If
                End If
            Loop
        End Sub

        Public Sub Close()
            If Not IsOpen Then Exit Sub
            Closing = True
            If Thread.CurrentThread IsNot Reader Then Reader.Join(1000)
            InStream.Dispose()
            OutStream.Dispose()
            InStream = Nothing
            OutStream = Nothing
            SyncLock Received
                Received.Clear()
            End SyncLock
        End Sub

        Public Sub Write(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)
            If Not IsOpen Then Throw New InvalidOperationException("The port is closed.")
            OutStream.Write(buffer, offset, count)
            OutStream.Flush()
        End Sub

        Public Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock Received
                Dim N As Integer = Math.Min(count, Received.Count)
                For I = 0 To N - 1
                    buffer(offset + I) = Received.Dequeue()
                Next
                Return N
            End SyncLock
        End Function
    End Class

End Namespace
