Public Class Form1Tests
    <Fact>
    Public Sub Start_shows_the_title_and_lists_the_serial_ports_in_both_boxes()
        Using form As New Form1
            form.Show()
            Application.DoEvents()
            Assert.Equal("ALLEDEX2_PcApp  Ver 02.00.00", form.Text)
            Dim names() As String = System.IO.Ports.SerialPort.GetPortNames()
            Assert.Equal(names, form.ComPort_GPS.Items.Cast(Of String).ToArray())
            Assert.Equal(names, form.ComPort_Alarm.Items.Cast(Of String).ToArray())
        End Using
    End Sub
End Class
