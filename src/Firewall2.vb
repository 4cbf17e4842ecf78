''' <summary>
''' Frames GPS packets. A 45-byte frame holds the header, the rotation count, a 38-byte body and
''' the footer. The body is the four IP_t bytes in field order, index, len, 30 data bytes and a
''' CRC-16 of those 36 bytes (low byte first), each byte rotated left by the rotation count.
''' </summary>
Public Class Firewall2
    Public ReadOnly MDM_HEADER_FRM_1 As Byte = &HA5
    Public ReadOnly MDM_HEADER_FRM_2 As Byte = &H5A
    Public ReadOnly MDM_HEADER_FRM_3 As Byte = &H7E
    Public ReadOnly MDM_FOOTER_FRM_1 As Byte = &H7E
    Public ReadOnly MDM_FOOTER_FRM_2 As Byte = &H5A
    Public ReadOnly MDM_FOOTER_FRM_3 As Byte = &HA5
    Public encr_buff(44) As Byte
    Public decr_buff(29) As Byte

    Public Function Encr_start(ip As IP_t, index As Byte, len As Byte, pkt() As Byte) As Firewall_ret_t
        If len < 1 OrElse len > 30 OrElse len > pkt.Length Then Return Firewall_ret_t.ERR_ENCR_PAKET_LEN
        If index < 10 OrElse index > 200 Then Return Firewall_ret_t.ERR_ENCR_PAKET_INDEX
        If Not IP_valid(ip) Then Return Firewall_ret_t.ERR_ENCR_IP
        Dim body(37) As Byte
        body(0) = ip.ip_lsb
        body(1) = ip.ip_2
        body(2) = ip.ip_3
        body(3) = ip.ip_msb
        body(4) = index
        body(5) = len
        Array.Copy(pkt, 0, body, 6, len)
        Dim crc As UShort = Crc16(body)
        body(36) = crc And &HFF
        body(37) = crc >> 8
        Dim rot As Integer = 1 + index Mod 7
        encr_buff(0) = MDM_HEADER_FRM_1
        encr_buff(1) = MDM_HEADER_FRM_2
        encr_buff(2) = MDM_HEADER_FRM_3
        encr_buff(3) = rot
        For i As Integer = 0 To 37
            encr_buff(4 + i) = ((CInt(body(i)) << rot) Or (body(i) >> (8 - rot))) And &HFF
        Next
        encr_buff(42) = MDM_FOOTER_FRM_1
        encr_buff(43) = MDM_FOOTER_FRM_2
        encr_buff(44) = MDM_FOOTER_FRM_3
        Return Firewall_ret_t.ENCR_DONE
    End Function

    Public Function Decr_start(pkt() As Byte) As Decr_Ret_t
        Dim ret As Decr_Ret_t = Nothing
        Dim rot As Integer = pkt(3)
        Dim body(37) As Byte
        If pkt(0) <> MDM_HEADER_FRM_1 OrElse pkt(1) <> MDM_HEADER_FRM_2 OrElse pkt(2) <> MDM_HEADER_FRM_3 Then
            ret.err_ret = Firewall_ret_t.ERR_DECR_HEADER
        ElseIf pkt(42) <> MDM_FOOTER_FRM_1 OrElse pkt(43) <> MDM_FOOTER_FRM_2 OrElse pkt(44) <> MDM_FOOTER_FRM_3 Then
            ret.err_ret = Firewall_ret_t.ERR_DECR_FOOTER
        ElseIf rot < 1 OrElse rot > 7 Then
            ret.err_ret = Firewall_ret_t.ERR_DECR_ROT
        Else
            For i As Integer = 0 To 37
                body(i) = ((pkt(4 + i) >> rot) Or (CInt(pkt(4 + i)) << (8 - rot))) And &HFF
            Next
            ret.dvcIp_ret.ip_lsb = body(0)
            ret.dvcIp_ret.ip_2 = body(1)
            ret.dvcIp_ret.ip_3 = body(2)
            ret.dvcIp_ret.ip_msb = body(3)
            ret.index = body(4)
            ret.len = body(5)
            If Crc16(body) <> (body(36) Or (CInt(body(37)) << 8)) Then
                ret.err_ret = Firewall_ret_t.ERR_DECR_CRC
            ElseIf Not IP_valid(ret.dvcIp_ret) Then
                ret.err_ret = Firewall_ret_t.ERR_DECR_IP
            ElseIf ret.index < 10 OrElse ret.index > 200 Then
                ret.err_ret = Firewall_ret_t.ERR_DECR_PAKET_INDEX
            ElseIf ret.len < 1 OrElse ret.len > 30 Then
                ret.err_ret = Firewall_ret_t.ERR_DECR_PAKET_LEN
            Else
                Array.Copy(body, 6, decr_buff, 0, ret.len)
                ret.err_ret = Firewall_ret_t.DECR_DONE
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The rules of Form1's input fields: two uppercase letters, then two numbers that are not 0.
    ''' </summary>
    Private Function IP_valid(ip As IP_t) As Boolean
        Return ip.ip_msb >= 65 AndAlso ip.ip_msb <= 90 AndAlso ip.ip_2 >= 65 AndAlso ip.ip_2 <= 90 AndAlso ip.ip_3 <> 0 AndAlso ip.ip_lsb <> 0
    End Function

    ''' <summary>
    ''' CRC-16 with init &amp;HFFFF and the reflected polynomial &amp;HA001, over body(0) to body(35).
    ''' </summary>
    Private Function Crc16(body() As Byte) As UShort
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To 35
            crc = crc Xor body(i)
            For b As Integer = 1 To 8
                If (crc And 1) = 1 Then
                    crc = (crc >> 1) Xor &HA001
                Else
                    crc >>= 1
                End If
            Next
        Next
        Return crc
    End Function
End Class
