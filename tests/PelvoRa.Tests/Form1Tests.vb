''' <summary>
''' Form1 as the program shows it, on the lines and the device stand-in that stubs/start.sh runs:
''' /dev/ttyUSB10 is the GPS line and /dev/ttyUSB11 the alarm line.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Shows Form1 with the device's IP entered.
    ''' </summary>
    Private Shared Function ShownWithIp() As Form1
        Dim form As New Form1
        form.Show()
        form.txtIPmsb.Text = "A"
        form.txtIP2.Text = "B"
        form.txtIP3.Text = "10"
        form.txtIPlsb.Text = "20"
        Return form
    End Function

    ''' <summary>
    ''' Shows Form1 with both ports open and the device's IP entered, runs the job, then closes the
    ''' ports so that the listener threads end.
    ''' </summary>
    Private Shared Sub WithOpenPorts(job As Action(Of Form1))
        Using form As Form1 = ShownWithIp()
            Try
                form.ComPort_GPS.SelectedItem = "/dev/ttyUSB10"
                form.ComPort_Alarm.SelectedItem = "/dev/ttyUSB11"
                ' A port that is not listed would end in a MsgBox, which waits forever.
                Assert.Equal("/dev/ttyUSB10", form.ComPort_GPS.SelectedItem)
                Assert.Equal("/dev/ttyUSB11", form.ComPort_Alarm.SelectedItem)
                form.buttGPS_Com.PerformClick()
                form.buttAlarm_Com.PerformClick()
                job(form)
            Finally
                If form.buttGPS_Com.Text = "Close" Then form.buttGPS_Com.PerformClick()
                If form.buttAlarm_Com.Text = "Close" Then form.buttAlarm_Com.PerformClick()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Start_shows_the_title_and_lists_the_serial_ports_in_both_boxes()
        Using form As New Form1
            form.Show()
            Application.DoEvents()
            Assert.Equal("ALLEDEX2_PcApp  Ver 02.00.00", form.Text)
            Dim names() As String = System.IO.Ports.SerialPort.GetPortNames()
            Assert.Contains("/dev/ttyUSB10", names)
            Assert.Equal(names, form.ComPort_GPS.Items.Cast(Of String).ToArray())
            Assert.Equal(names, form.ComPort_Alarm.Items.Cast(Of String).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Each_port_opens_and_closes()
        WithOpenPorts(Sub(form)
                          Assert.Equal("Close", form.buttGPS_Com.Text)
                          Assert.Equal("Close", form.buttAlarm_Com.Text)
                          form.buttGPS_Com.PerformClick()
                          form.buttAlarm_Com.PerformClick()
                          Assert.Equal("Open", form.buttGPS_Com.Text)
                          Assert.Equal("Open", form.buttAlarm_Com.Text)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Closing_the_form_ends_the_listeners_of_open_ports()
        WithOpenPorts(Sub(form)
                          Dim listeners = {"listenGPS", "listenAlarm"}.Select(Function(name) CType(GetType(Form1).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), Threading.Thread)).ToArray()
                          form.Close()
                          Dim ended As Boolean = listeners.All(Function(t) t.Join(2000))
                          ' Without this a failing run would never end.
                          If Not ended Then Array.ForEach(listeners, Sub(t) t.Abort())
                          Assert.True(ended)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Ip_fields_keep_one_uppercase_letter_or_digits()
        Using form As New Form1
            form.Show()
            form.txtIPmsb.Text = "x7y"
            form.txtIP2.Text = "B"
            form.txtIP3.Text = "1a0"
            form.txtIPlsb.Text = "255"
            Assert.Equal("X", form.txtIPmsb.Text)
            Assert.Equal("B", form.txtIP2.Text)
            Assert.Equal("10", form.txtIP3.Text)
            Assert.Equal("255", form.txtIPlsb.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Clicks a send button on open ports and waits up to 5 s for the reply label to change from
    ''' the status that the click set.
    ''' </summary>
    Private Shared Sub Send(button As Func(Of Form1, Button), reply As Func(Of Form1, Label), expected As String)
        WithOpenPorts(Sub(form)
                          button(form).PerformClick()
                          Dim sending As String = reply(form).Text
                          Dim until As Date = Date.Now.AddSeconds(5)
                          While reply(form).Text = sending AndAlso Date.Now < until
                              Application.DoEvents()
                          End While
                          Assert.Equal(expected, reply(form).Text)
                      End Sub)
    End Sub

    <Fact>
    Public Sub Gps_send_is_answered_on_the_alarm_line()
        Send(Function(f) f.buttGPS_Snd, Function(f) f.lablAlarmRcv, "Alarm RCV : PASS")
    End Sub

    <Fact>
    Public Sub Alarm_send_is_answered_on_the_gps_line()
        Send(Function(f) f.buttAlarm_Snd, Function(f) f.lablGpsRcv, "GPS RCV : PASS")
    End Sub

    <Fact>
    Public Sub Read_dvcIP_shows_the_device_address()
        Send(Function(f) f.buttReadDvcIP, Function(f) f.lblDvcIP, "dvcIP : A.B.10.20")
    End Sub

    ''' <summary>
    ''' Clicks the button while a timer runs the action once, after the given time: inside the
    ''' half-second wait of the send handlers, or after it, inside a MsgBox, which waits in its own
    ''' loop.
    ''' </summary>
    Private Shared Sub ClickAndThen(button As Button, ms As Integer, action As Action)
        Using timer As New Timer With {.Interval = ms}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       action()
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' Clicks the button and closes the MsgBox that is open after the given time; tells whether
    ''' there was one.
    ''' </summary>
    Private Shared Function ShowsMessage(form As Form1, button As Button, ms As Integer) As Boolean
        Dim message As Form = Nothing
        ClickAndThen(button, ms, Sub()
                                     message = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot form)
                                     message?.Close()
                                 End Sub)
        Return message IsNot Nothing
    End Function

    <Fact>
    Public Sub A_port_that_does_not_open_ends_in_a_message()
        Using form As New Form1
            form.Show()
            For Each port In {(form.ComPort_GPS, form.buttGPS_Com), (form.ComPort_Alarm, form.buttAlarm_Com)}
                port.Item1.Items.Add("/dev/ttyUSB99")
                port.Item1.SelectedItem = "/dev/ttyUSB99"
                Assert.True(ShowsMessage(form, port.Item2, 200))
                Assert.Equal("Open", port.Item2.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Sends_on_a_closed_port_end_in_a_message()
        Using form As Form1 = ShownWithIp()
            For Each button In {form.buttGPS_Snd, form.buttAlarm_Snd, form.buttReadDvcIP}
                Assert.True(ShowsMessage(form, button, 1000))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Closing_the_form_during_a_send_ends_the_send()
        WithOpenPorts(Sub(form)
                          ClickAndThen(form.buttReadDvcIP, 200, AddressOf form.Close)
                          Assert.True(form.IsDisposed)
                      End Sub)
    End Sub
End Class
