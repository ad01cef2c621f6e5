' Card reader stand-in (not the real device): connects to the program's ReaderPort, prints every
' command it gets with its LRC check, answers the time-sync command (STX 01 0802 ...) with a 0900
' reply carrying its blacklist version, sends one 2303 final packet and stays connected a while.
' Usage: Reader host port blacklist-version(6 digits)
Imports System.Net.Sockets
Imports System.Text

Module Reader
    Private Const STX As Char = ChrW(2)
    Private Const ETX As Char = ChrW(3)

    ' The XOR of the hex pairs, as two hex digits.
    Function Lrc(ByVal data As String) As String
        Dim x As Integer = 0
        For i As Integer = 0 To data.Length - 2 Step 2
            x = x Xor Convert.ToInt32(data.Substring(i, 2), 16)
        Next
        Return x.ToString("X2")
    End Function

    Sub Send(ByVal stream As NetworkStream, ByVal data As String)
        Dim frame() As Byte = Encoding.ASCII.GetBytes(STX & data & Lrc(data) & ETX)
        stream.Write(frame, 0, frame.Length)
        Console.WriteLine("sent " & data)
    End Sub

    Function Main(ByVal args() As String) As Integer
        If args.Length < 3 OrElse args(2).Length <> 6 Then
            Console.WriteLine("Usage: Reader host port blacklist-version(6 digits)")
            Return 2
        End If
        Dim hexVersion As String = ""
        For Each c As Char In args(2)
            hexVersion &= AscW(c).ToString("X2")
        Next
        Using client As New TcpClient(args(0), CInt(args(1)))
            Dim stream As NetworkStream = client.GetStream
            stream.ReadTimeout = 5000
            Dim buffer(1023) As Byte
            Try
                Do
                    Dim n As Integer = stream.Read(buffer, 0, buffer.Length)
                    If n = 0 Then Exit Do
                    For Each cmd As String In Encoding.ASCII.GetString(buffer, 0, n).Split(New Char() {ETX}, StringSplitOptions.RemoveEmptyEntries)
                        Dim data As String = cmd.TrimStart(STX)
                        Dim body As String = data.Substring(0, data.Length - 2)
                        Dim ok As Boolean = Lrc(body) = data.Substring(data.Length - 2)
                        Console.WriteLine("received " & data & " LRC " & If(ok, "OK", "WRONG"))
                        If body.StartsWith("010802") Then
                            Send(stream, "010900" & (hexVersion.Length \ 2).ToString("X4") & hexVersion)
                            Threading.Thread.Sleep(1000)
                            Send(stream, "012303" & body.Substring(6, 12))
                        End If
                    Next
                Loop
            Catch ex As IO.IOException
                ' No command for ReadTimeout: the reader hangs up.
            End Try
        End Using
        Return 0
    End Function
End Module
