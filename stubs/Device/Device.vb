''' <summary>
''' Stand-in for the device, which this machine lacks. It answers on the two serial lines with the
''' program's own Firewall2. Arguments: the GPS line, the alarm line and its IP (A.B.10.20).
''' </summary>
Module Device
    Sub Main(args() As String)
        Dim fw As New Firewall2
        Dim ip As IP_t = Nothing
        Dim parts() As String = If(args.Length > 2, args(2), "A.B.10.20").Split("."c)
        ip.ip_msb = Asc(parts(0))
        ip.ip_2 = Asc(parts(1))
        ip.ip_3 = CByte(parts(2))
        ip.ip_lsb = CByte(parts(3))
        Dim gps As New SerialPort(args(0), 38400, Parity.None, 8, StopBits.One)
        Dim alarm As New SerialPort(args(1), 19200, Parity.None, 8, StopBits.One)
        gps.Open()
        alarm.Open()
        Dim frame As New List(Of Byte), request As New List(Of Byte)
        Dim index As Byte = 10
        Do
            ' GPS line: the last 45 bytes, answered once they decrypt to a frame for this IP.
            While gps.BytesToRead > 0
                frame.Add(gps.ReadByte())
                If frame.Count > 45 Then frame.RemoveAt(0)
                If frame.Count = 45 Then
                    Dim ret As Decr_Ret_t = fw.Decr_start(frame.ToArray())
                    If ret.err_ret = Firewall_ret_t.DECR_DONE Then
                        If ret.dvcIp_ret.Equals(ip) Then alarm.Write(fw.decr_buff, 0, ret.len)
                        frame.Clear()
                    End If
                End If
            End While
            ' Alarm line: a request from 12 to 13 goes back encrypted on the GPS line.
            While alarm.BytesToRead > 0
                Dim b As Byte = alarm.ReadByte()
                If b = 12 OrElse request.Count > 0 Then request.Add(b)
                If b = 13 AndAlso request.Count > 0 Then
                    If fw.Encr_start(ip, index, request.Count, request.ToArray()) = Firewall_ret_t.ENCR_DONE Then gps.Write(fw.encr_buff, 0, 45)
                    index = If(index = 200, 10, index + 1)
                    request.Clear()
                End If
            End While
            Thread.Sleep(2)
        Loop
    End Sub
End Module
