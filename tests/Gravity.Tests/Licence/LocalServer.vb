Imports System.Net
Imports System.Net.Sockets

Namespace Licence
    ''' <summary>
    ''' A server from Debian's python3 packages (pyftpdlib, aiosmtpd) run on 127.0.0.1 for one test and
    ''' stopped by Dispose.
    ''' </summary>
    Friend NotInheritable Class LocalServer
        Implements IDisposable

        ''' <summary>
        ''' The python3 process owned by this object. Dispose kills it.
        ''' </summary>
        Private ReadOnly m_Process As Process

        Public Sub New(Arguments As String, Port As Integer)
            ' Output and error are redirected and read asynchronously, so they are drained while
            ' the server runs.
            m_Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", Arguments) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
            m_Process.BeginErrorReadLine()
            m_Process.BeginOutputReadLine()
            ' Polls the port for up to 15 seconds. A refused connection throws SocketException and
            ' is retried every 100 ms.
            Dim Until As Date = Date.Now.AddSeconds(15)
            Do
                Try
                    Using Client As New TcpClient("127.0.0.1", Port)
                    End Using
                    ' A server already on the port would answer too: this one must still be running.
                    Threading.Thread.Sleep(200)
                    If m_Process.HasExited Then Throw New InvalidOperationException("port in use: " & Arguments)
                    Exit Do
                Catch ex As SocketException
                    ' Gives up once the deadline passes or once python has already exited.
                    If Date.Now > Until OrElse m_Process.HasExited Then Throw New InvalidOperationException("server did not start: " & Arguments)
                    Threading.Thread.Sleep(100)
                End Try
            Loop
        End Sub

        ''' <summary>
        ''' Binding port 0 makes the system pick a free loopback port. The listener is stopped
        ''' before the server binds, so the port is free again in between.
        ''' </summary>
        Public Shared Function FreePort() As Integer
            Dim Listener As New TcpListener(IPAddress.Loopback, 0)
            Listener.Start()
            Dim Port As Integer = CType(Listener.LocalEndpoint, IPEndPoint).Port
            Listener.Stop()
            Return Port
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Kills the process only if it still runs, then waits at most 5 seconds before
            ' releasing it.
            If Not m_Process.HasExited Then m_Process.Kill()
            m_Process.WaitForExit(5000)
            m_Process.Dispose()
        End Sub
    End Class
End Namespace
