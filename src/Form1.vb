' A Windows Forms test panel that talks to a device over two serial ports, one carrying GPS frames
' and one carrying alarm frames. Opening a port starts a background thread that drains the port
' every 2 ms. The thread assembles bytes into a frame buffer by matching a three-byte start
' sequence and an end marker, then hands each finished frame to the UI thread with Invoke. GPS
' frames are decrypted by Firewall2 and the result is shown; alarm frames only set a pass label.
' The send buttons wait 500 ms through delay_ms and write a fixed packet, which Firewall2 encrypts
' first for GPS. ipRead_flag ties a Read Device IP request to how the next decrypted GPS frame is
' displayed.
Imports System.IO.Ports
Imports System.Threading
Public Class Form1

    ''' <summary>
    ''' Supplies the GPS frame marker bytes, the encryption output buffer and the encrypt and
    ''' decrypt calls used by listen_GPS, Check_gpsRcvPkt and the GPS send button.
    ''' </summary>
    Private ReadOnly firewall As New Firewall2
    ''' <summary>
    ''' Each Open click replaces this with a new SerialPort built from the chosen port name.
    ''' </summary>
    Private WithEvents portGPS As New SerialPort
    Private WithEvents portAlarm As New SerialPort
    ''' <summary>
    ''' Each thread is created after its port opens successfully and is aborted when the port is
    ''' closed.
    ''' </summary>
    Private listenGPS, listenAlarm As Thread
    ''' <summary>
    ''' The listener thread fills this buffer and Check_gpsRcvPkt reads it on the UI thread. The
    ''' counter is a Byte, so only the first 255 slots are reachable, and the listener stops
    ''' collecting GPS data at 45 bytes.
    ''' </summary>
    Private gps_rcvPkt(50000) As Byte
    Private gps_rcvPktC As Byte = 0
    Private alarm_rcvPkt(50000) As Byte
    Private alarm_rcvPktC As Byte = 0
    ''' <summary>
    ''' True between a matched start sequence and the end marker; while it is set, incoming bytes
    ''' are stored.
    ''' </summary>
    Private gps_rcvPkt_stat As Boolean = False
    Private alarm_rcvPkt_stat As Boolean = False
    ''' <summary>
    ''' Sequence value passed to Encr_start. It is incremented before each send and wraps to 10 once
    ''' it passes 200, so the values sent are 11 through 200, then 10, 11 and onward.
    ''' </summary>
    Private gps_pktIndex As Byte = 10
    ''' <summary>
    ''' Only indexes 1 (previous byte) and 2 (the byte before it) are used, so a three-byte sequence
    ''' can be matched against the current byte.
    ''' </summary>
    Private alarm_lastByte(5) As Byte
    Private gps_lastByte(5) As Byte
    Private dvcIp As IP_t
    ''' <summary>
    ''' Set by the Read Device IP button. The next GPS frame that arrives clears it.
    ''' </summary>
    Private ipRead_flag As Boolean = False
    ''' <summary>
    ''' Set by delay_ms and cleared by Timer1_Tick; the wait loop ends when it clears.
    ''' </summary>
    Private delay_flag As Boolean = False
    Private mgc() As Byte = {8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22}

    ''' <summary>
    ''' Branch order matters here. Inside a frame, the end-marker test comes first so the closing
    ''' bytes complete the frame. Storing comes next, so a start sequence that appears inside a
    ''' frame is kept as data rather than restarting the frame. Only outside a frame, or once 45
    ''' bytes are stored, is the start sequence looked for.
    ''' </summary>
    Private Sub listen_GPS()
        Do
            While Not (portGPS.BytesToRead = 0)
                Dim ch As Integer = portGPS.ReadByte
                ' The two earlier end-marker bytes were already stored by the storing branch, so
                ' the buffer ends with the full three-byte end sequence.
                If ch = firewall.MDM_FOOTER_FRM_3 AndAlso gps_lastByte(1) = firewall.MDM_FOOTER_FRM_2 AndAlso gps_lastByte(2) = firewall.MDM_FOOTER_FRM_1 AndAlso gps_rcvPkt_stat = True Then
                    gps_rcvPkt(gps_rcvPktC) = firewall.MDM_FOOTER_FRM_3
                    gps_rcvPktC += 1
                    gps_rcvPktC = 0
                    gps_rcvPkt_stat = False
                    ' Invoke waits until Check_gpsRcvPkt returns on the UI thread, so this thread
                    ' reads no further bytes into the buffer while it is being decrypted.
                    Invoke(New MethodInvoker(AddressOf Check_gpsRcvPkt))
                ElseIf gps_rcvPkt_stat = True AndAlso gps_rcvPktC < 45 Then
                    gps_rcvPkt(gps_rcvPktC) = ch
                    gps_rcvPktC += 1
                ElseIf ch = firewall.MDM_HEADER_FRM_3 AndAlso gps_lastByte(1) = firewall.MDM_HEADER_FRM_2 AndAlso gps_lastByte(2) = firewall.MDM_HEADER_FRM_1 Then
                    gps_rcvPktC = 0
                    ' The first two start bytes were seen while outside a frame and were not
                    ' stored, so all three are written here and the frame always begins at index 0
                    ' with a count of 3.
                    gps_rcvPkt(gps_rcvPktC) = firewall.MDM_HEADER_FRM_1
                    gps_rcvPktC += 1
                    gps_rcvPkt(gps_rcvPktC) = firewall.MDM_HEADER_FRM_2
                    gps_rcvPktC += 1
                    gps_rcvPkt(gps_rcvPktC) = firewall.MDM_HEADER_FRM_3
                    gps_rcvPktC += 1
                    gps_rcvPkt_stat = True
                Else
                    gps_rcvPkt_stat = False
                    gps_rcvPktC = 0
                End If
                ' The byte history shifts after every byte, including the bytes that end or start
                ' a frame.
                gps_lastByte(2) = gps_lastByte(1)
                gps_lastByte(1) = ch
            End While
            Thread.Sleep(2)
        Loop
    End Sub

    ''' <summary>
    ''' Uses the same scheme as listen_GPS: a frame starts with 12, 8, 3 in arrival order, ends at
    ''' the first 13 inside a frame, and holds at most 254 stored bytes.
    ''' </summary>
    Private Sub listen_Alarm()
        Do
            While Not (portAlarm.BytesToRead = 0)
                Dim ch As Integer = portAlarm.ReadByte
                If ch = 13 AndAlso alarm_rcvPkt_stat = True Then
                    alarm_rcvPkt(alarm_rcvPktC) = 13
                    alarm_rcvPktC += 1
                    alarm_rcvPktC = 0
                    alarm_rcvPkt_stat = False
                    Invoke(New MethodInvoker(AddressOf Check_alarmRcvPkt))
                ElseIf alarm_rcvPkt_stat = True AndAlso alarm_rcvPktC < 254 Then
                    alarm_rcvPkt(alarm_rcvPktC) = ch
                    alarm_rcvPktC += 1
                ElseIf ch = 3 AndAlso alarm_lastByte(1) = 8 AndAlso alarm_lastByte(2) = 12 Then
                    alarm_rcvPkt_stat = True
                    alarm_rcvPktC = 0
                    alarm_rcvPkt(alarm_rcvPktC) = 12
                    alarm_rcvPktC += 1
                    alarm_rcvPkt(alarm_rcvPktC) = 8
                    alarm_rcvPktC += 1
                    alarm_rcvPkt(alarm_rcvPktC) = 3
                    alarm_rcvPktC += 1

                Else
                    ' The count is left as it is here; the start-sequence branch resets it to 0
                    ' before any new byte is stored.
                    alarm_rcvPkt_stat = False
                End If
                alarm_lastByte(2) = alarm_lastByte(1)
                alarm_lastByte(1) = ch
            End While
            Thread.Sleep(2)
        Loop
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke and decrypts the whole buffer. The flag is cleared on
    ''' every outcome, so only the first GPS frame after a read request is shown as a device IP.
    ''' </summary>
    Private Sub Check_gpsRcvPkt()
        Dim ret As Decr_Ret_t = firewall.Decr_start(gps_rcvPkt)
        If ret.err_ret = Firewall_ret_t.DECR_DONE Then
            If ipRead_flag = True Then
                lblDvcIP.ForeColor = Color.Green
                ' The first two parts are shown as characters and the last two as numbers,
                ' matching how the send handlers fill IP_t. For example, 65, 66, 10 and 20 display
                ' as "A.B.10.20".
                lblDvcIP.Text = "dvcIP : " & Convert.ToChar(ret.dvcIp_ret.ip_msb).ToString & "." & Convert.ToChar(ret.dvcIp_ret.ip_2).ToString & "." & ret.dvcIp_ret.ip_3.ToString & "." & ret.dvcIp_ret.ip_lsb.ToString

            Else
                lablGpsRcv.Text = "GPS RCV : PASS"
                lablGpsRcv.ForeColor = Color.Green
            End If
        Else
            lablGpsRcv.Text = "GPS RCV : FAIL"
            lablGpsRcv.ForeColor = Color.Red
        End If
        ipRead_flag = False
    End Sub

    ''' <summary>
    ''' The frame content is not inspected; any complete alarm frame reports a pass.
    ''' </summary>
    Private Sub Check_alarmRcvPkt()
        lablAlarmRcv.Text = "Alarm RCV : PASS"
        lablAlarmRcv.ForeColor = Color.Green
    End Sub

    ''' <summary>
    ''' The status text goes to the GPS label. The bytes written are the same fixed eight bytes that
    ''' the Read Device IP button sends.
    ''' </summary>
    Private Sub buttAlarm_Snd_Click(sender As Object, e As EventArgs) Handles buttAlarm_Snd.Click
        Dim ip As IP_t
        Dim pkt(20) As Byte
        If txtIPmsb.Text = "" OrElse txtIP2.Text = "" OrElse txtIP3.Text = "" OrElse txtIPlsb.Text = "" Then
            MsgBox("Please insert IP")
            Return
        End If

        lablGpsRcv.Text = "Alarm is Sending Data..."
        lablGpsRcv.ForeColor = Color.Blue
        delay_ms(500)
        ' The form can close while delay_ms pumps messages. Returning here keeps disposed controls
        ' and closed ports from being used.
        If IsDisposed Then Return
        If portAlarm.IsOpen = False Then
            MsgBox("comPort is not open")
            Return
        End If
        ' Asc takes the code of the first character. The text-changed handler keeps this box to
        ' letters, so a box holding "b" yields 66.
        ip.ip_msb = Asc(txtIPmsb.Text)
        ip.ip_2 = Asc(txtIP2.Text)
        ' The IP3 and IPlsb handlers keep these boxes to digits in the range 1 to 255, so ToByte
        ' receives a value that fits.
        ip.ip_3 = Convert.ToByte(txtIP3.Text)
        ip.ip_lsb = Convert.ToByte(txtIPlsb.Text)
        pkt(0) = &HC
        pkt(1) = &H3
        pkt(2) = &H8
        pkt(3) = &H5
        pkt(4) = &H1
        pkt(5) = &H39
        pkt(6) = &H4A
        pkt(7) = &HD
        portAlarm.Write(pkt, 0, 8)
    End Sub

    Private Sub buttGPS_Snd_Click(sender As Object, e As EventArgs) Handles buttGPS_Snd.Click

        Dim ip As IP_t
        Dim pkt(20) As Byte
        Dim ret As Firewall_ret_t
        If txtIPmsb.Text = "" OrElse txtIP2.Text = "" OrElse txtIP3.Text = "" OrElse txtIPlsb.Text = "" Then
            MsgBox("Please insert IP")
            Return
        End If
        lablAlarmRcv.Text = "GPS is Sending Data..."
        lablAlarmRcv.ForeColor = Color.Blue
        delay_ms(500)
        If IsDisposed Then Return
        If portGPS.IsOpen = False Then
            MsgBox("comPort is not open")
            Return
        End If
        ip.ip_msb = Asc(txtIPmsb.Text)
        ip.ip_2 = Asc(txtIP2.Text)
        ip.ip_3 = Convert.ToByte(txtIP3.Text)
        ip.ip_lsb = Convert.ToByte(txtIPlsb.Text)

        ' The index is advanced and wrapped before encryption, so each send uses a new value.
        gps_pktIndex += 1
        pkt(0) = &HC
        pkt(1) = &H8
        pkt(2) = &H3
        pkt(3) = &H30
        pkt(4) = 0
        pkt(5) = &H3B
        pkt(6) = &HD
        If gps_pktIndex > 200 Then
            gps_pktIndex = 10
        End If
        ' The length of 7 covers pkt(0) through pkt(6); the rest of pkt is not part of the
        ' payload.
        ret = firewall.Encr_start(ip, gps_pktIndex, 7, pkt)
        If ret = Firewall_ret_t.ENCR_DONE Then
            ' 45 bytes are written from the encryption buffer, the same size the GPS listener
            ' accepts as a frame.
            portGPS.Write(firewall.encr_buff, 0, 45)
        Else
            MsgBox("IP is not valid")
        End If
    End Sub

    Private Sub buttReadDvcIP_Click(sender As Object, e As EventArgs) Handles buttReadDvcIP.Click
        Dim pkt(20) As Byte
        lblDvcIP.Text = "Device IP is Sending..."
        lblDvcIP.ForeColor = Color.Blue
        delay_ms(500)
        If IsDisposed Then Return
        If portAlarm.IsOpen = False Then
            MsgBox("comPort is not open")
            Return
        End If
        ' The flag is set only after the port check passes, so it is never left pending when
        ' nothing was sent. The reply is read by listen_GPS and shown by Check_gpsRcvPkt.
        ipRead_flag = True
        pkt(0) = &HC
        pkt(1) = &H3
        pkt(2) = &H8
        pkt(3) = &H5
        pkt(4) = &H1
        pkt(5) = &H39
        pkt(6) = &H4A
        pkt(7) = &HD

        portAlarm.Write(pkt, 0, 8)
    End Sub


    ''' <summary>
    ''' Only letters survive the filter. If the first letter is lowercase it is shifted down by 32,
    ''' so "ab" becomes "A" and "Bc" becomes "B", and an empty string stays empty.
    ''' </summary>
    Private Sub TxtIPmsb_TextChanged(sender As Object, e As EventArgs) Handles txtIPmsb.TextChanged
        '-------------convert to uppercase-----------------------------
        Dim codeString As String
        Dim asciiCode As Byte
        codeString = TextBoxCode_letter(txtIPmsb.Text)
        If codeString > "@" AndAlso codeString < "[" Then
            asciiCode = Asc(codeString)
            codeString = Convert.ToChar(asciiCode).ToString
        ElseIf codeString > "`" AndAlso codeString < "{" Then
            asciiCode = Asc(codeString) - 32
            codeString = Convert.ToChar(asciiCode).ToString
        End If
        txtIPmsb.Text = codeString

    End Sub
    Private Sub TxtIP2_TextChanged(sender As Object, e As EventArgs) Handles txtIP2.TextChanged
        Dim codeString As String
        Dim asciiCode As Byte
        codeString = TextBoxCode_letter(txtIP2.Text)
        If codeString > "@" AndAlso codeString < "[" Then
            asciiCode = Asc(codeString)
            codeString = Convert.ToChar(asciiCode).ToString
        ElseIf codeString > "`" AndAlso codeString < "{" Then
            asciiCode = Asc(codeString) - 32
            codeString = Convert.ToChar(asciiCode).ToString
        End If
        txtIP2.Text = codeString


    End Sub
    ''' <summary>
    ''' Only digits are kept. A value of 0 or above 255 is cleared with a message, so "300" empties
    ''' the box. A digit string too long for Integer fails TryParse, leaving value at 0, and is
    ''' cleared as well.
    ''' </summary>
    Private Sub TxtIP3_TextChanged(sender As Object, e As EventArgs) Handles txtIP3.TextChanged
        txtIP3.Text = TextBoxCode_number(txtIP3.Text)
        If Not (txtIP3.Text = "") Then
            Dim value As Integer
            Integer.TryParse(txtIP3.Text, value)
            If (value = 0 OrElse value > 255) Then
                MsgBox("value is not valid")
                txtIP3.Text = ""
            End If
        End If

    End Sub
    Private Sub TxtIPlsb_TextChanged(sender As Object, e As EventArgs) Handles txtIPlsb.TextChanged
        txtIPlsb.Text = TextBoxCode_number(txtIPlsb.Text)
        If Not (txtIPlsb.Text = "") Then
            Dim value As Integer
            Integer.TryParse(txtIPlsb.Text, value)
            If (value = 0 OrElse value > 255) Then
                MsgBox("value is not valid")
                txtIPlsb.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps the ASCII letters of txt in their original order and drops everything else, so "a1-B"
    ''' gives "aB".
    ''' </summary>
    Private Function TextBoxCode_letter(txt As String) As String
        Dim i As Long
        Dim chkStr As String
        Dim CharStr As String
        chkStr = ""
        For i = 1 To Len(txt)
            CharStr = Mid(txt, i, 1)
            If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz", CharStr) > 0 Then chkStr = chkStr & CharStr
        Next
        TextBoxCode_letter = chkStr
    End Function
    ''' <summary>
    ''' Keeps only the digits 0 to 9 in their original order, so "1a2 3" gives "123".
    ''' </summary>
    Private Function TextBoxCode_number(txt As String) As String
        Dim i As Long
        Dim chkStr As String
        Dim CharStr As String
        chkStr = ""
        For i = 1 To Len(txt)
            CharStr = Mid(txt, i, 1)
            If InStr("0123456789", CharStr) > 0 Then chkStr = chkStr & CharStr
        Next
        TextBoxCode_number = chkStr
    End Function

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Both port lists get the same names, so either link can use any port found at load time.
        For Each portName As String In My.Computer.Ports.SerialPortNames
            ComPort_GPS.Items.Add(portName)
            ComPort_Alarm.Items.Add(portName)
        Next
        Me.Text = "ALLEDEX2_PcApp  Ver 02.00.00"
        Me.WindowState = FormWindowState.Normal
        buttGPS_Com.Text = "Open"
        buttGPS_Com.BackColor = Color.PaleVioletRed
        buttAlarm_Com.Text = "Open"
        buttAlarm_Com.BackColor = Color.PaleVioletRed
        dvcIp.ip_msb = 70
        dvcIp.ip_2 = 80
        dvcIp.ip_3 = 186
        dvcIp.ip_lsb = 240

    End Sub

    ''' <summary>
    ''' The button text holds the open or closed state. The GPS port runs at 38400 baud, 8 data
    ''' bits, no parity and one stop bit, and the listener thread starts only after Open succeeds.
    ''' </summary>
    Private Sub buttGPS_Com_Click(sender As Object, e As EventArgs) Handles buttGPS_Com.Click
        If buttGPS_Com.Text = "Open" Then
            ' A missing selection compares equal to "" in Visual Basic, so having no port chosen
            ' also shows this message.
            If ComPort_GPS.SelectedItem = "" Then
                MsgBox("Please select a port", MsgBoxStyle.Critical)
                Return
            End If
            portGPS = New SerialPort(ComPort_GPS.SelectedItem, 38400, Parity.None, 8, StopBits.One)
            If portGPS.IsOpen = False Then
                portGPS.ReadBufferSize = 1024 * 1024 * 8
                Try
                    portGPS.Open()
                Catch ex As Exception
                    MsgBox("comPort is bussy")
                    Return
                End Try
                listenGPS = New Thread(AddressOf listen_GPS)
                listenGPS.Start()
                buttGPS_Com.Text = "Close"
                buttGPS_Com.BackColor = Color.GreenYellow
            Else
                MsgBox("comPort is bussy")
            End If
        ElseIf buttGPS_Com.Text = "Close" Then
            Try
                ' The thread is aborted before the port is closed. Errors on the close path are
                ' ignored so the button always returns to "Open".
                listenGPS.Abort()
            Catch ex As Exception

            End Try

            Try
                portGPS.RtsEnable = False
                portGPS.DtrEnable = False
                portGPS.Close()
            Catch ex As Exception

            End Try
            buttGPS_Com.Text = "Open"
            buttGPS_Com.BackColor = Color.PaleVioletRed
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the GPS open and close handler, but the alarm port runs at 19200 baud.
    ''' </summary>
    Private Sub buttAlarm_Com_Click(sender As Object, e As EventArgs) Handles buttAlarm_Com.Click
        If buttAlarm_Com.Text = "Open" Then
            If ComPort_Alarm.SelectedItem = "" Then
                MsgBox("Please select a port", MsgBoxStyle.Critical)
                Return
            End If
            portAlarm = New SerialPort(ComPort_Alarm.SelectedItem, 19200, Parity.None, 8, StopBits.One)
            If portAlarm.IsOpen = False Then
                portAlarm.ReadBufferSize = 1024 * 1024 * 8
                Try
                    portAlarm.Open()
                Catch ex As Exception
                    MsgBox("comPort is bussy")
                    Return
                End Try
                listenAlarm = New Thread(AddressOf listen_Alarm)
                listenAlarm.Start()
                buttAlarm_Com.Text = "Close"
                buttAlarm_Com.BackColor = Color.GreenYellow
            Else
                MsgBox("comPort is bussy")
            End If
        ElseIf buttAlarm_Com.Text = "Close" Then
            Try
                listenAlarm.Abort()
            Catch ex As Exception

            End Try

            Try
                portAlarm.RtsEnable = False
                portAlarm.DtrEnable = False
                portAlarm.Close()
            Catch ex As Exception

            End Try
            buttAlarm_Com.Text = "Open"
            buttAlarm_Com.BackColor = Color.PaleVioletRed
        End If
    End Sub
    ''' <summary>
    ''' Closes the ports that are still open, so that their listener threads end with the form.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If buttGPS_Com.Text = "Close" Then buttGPS_Com_Click(sender, e)
        If buttAlarm_Com.Text = "Close" Then buttAlarm_Com_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Waits without blocking the UI. Timer1 is a Windows Forms timer whose Tick fires only through
    ''' the message pump, which DoEvents keeps running. Handlers can re-enter during the wait.
    ''' The wait also ends once the form is disposed, since Timer1 is disposed with it.
    ''' </summary>
    Public Sub delay_ms(del As Integer)
        Timer1.Interval = del
        Timer1.Start()
        ' Timer1 can tick only while DoEvents pumps messages, so setting the flag after Start
        ' cannot miss the tick.
        delay_flag = True
        While delay_flag = True AndAlso Not IsDisposed
            Application.DoEvents()
        End While
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping the timer makes it fire once for each delay_ms call.
        Timer1.Stop()
        delay_flag = False
    End Sub
End Class
