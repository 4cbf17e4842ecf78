''' <summary>
''' Round-trips a frame through Encr_start and Decr_start on one Firewall2 and checks each refusal
''' code of both. Decr_start reads the encr_buff that Encr_start filled, and the data comes back in
''' decr_buff.
''' </summary>
Public Class Firewall2Tests
    Private Shared Function Ip(msb As Char, ip2 As Char, ip3 As Byte, lsb As Byte) As IP_t
        Return New IP_t With {.ip_msb = AscW(msb), .ip_2 = AscW(ip2), .ip_3 = ip3, .ip_lsb = lsb}
    End Function

    <Fact>
    Public Sub Decr_start_gives_back_what_Encr_start_framed()
        Dim fw As New Firewall2
        Dim pkt() As Byte = {12, 8, 3, &H30, 0, &H3B, 13}
        ' Index 11 gives a rotation of 1 + 11 Mod 7 = 5.
        Assert.Equal(Firewall_ret_t.ENCR_DONE, fw.Encr_start(Ip("A"c, "B"c, 10, 20), 11, 7, pkt))
        Assert.Equal(45, fw.encr_buff.Length)
        Dim ret As Decr_Ret_t = fw.Decr_start(fw.encr_buff)
        Assert.Equal(Firewall_ret_t.DECR_DONE, ret.err_ret)
        Assert.Equal(Ip("A"c, "B"c, 10, 20), ret.dvcIp_ret)
        Assert.Equal(11, ret.index)
        Assert.Equal(7, ret.len)
        ' Only the first len bytes of decr_buff are filled by Decr_start, so only 7 are compared.
        Assert.Equal(pkt, fw.decr_buff.Take(7).ToArray())
    End Sub

    <Fact>
    Public Sub Encr_start_refuses_a_bad_length_index_or_ip()
        Dim fw As New Firewall2
        Dim good As IP_t = Ip("A"c, "B"c, 10, 20)
        Dim pkt(30) As Byte
        Assert.Equal(Firewall_ret_t.ERR_ENCR_PAKET_LEN, fw.Encr_start(good, 11, 0, pkt))
        ' pkt holds 31 bytes, so 31 fails on the 30-byte limit, while the next line fails because
        ' 8 exceeds the array's 7 bytes.
        Assert.Equal(Firewall_ret_t.ERR_ENCR_PAKET_LEN, fw.Encr_start(good, 11, 31, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_PAKET_LEN, fw.Encr_start(good, 11, 8, New Byte(6) {}))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_PAKET_INDEX, fw.Encr_start(good, 9, 7, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_PAKET_INDEX, fw.Encr_start(good, 201, 7, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_IP, fw.Encr_start(Ip("a"c, "B"c, 10, 20), 11, 7, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_IP, fw.Encr_start(Ip("A"c, "1"c, 10, 20), 11, 7, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_IP, fw.Encr_start(Ip("A"c, "B"c, 0, 20), 11, 7, pkt))
        Assert.Equal(Firewall_ret_t.ERR_ENCR_IP, fw.Encr_start(Ip("A"c, "B"c, 10, 0), 11, 7, pkt))
        ' 200 and 30 are the highest index and length that pass.
        Assert.Equal(Firewall_ret_t.ENCR_DONE, fw.Encr_start(good, 200, 30, pkt))
    End Sub

    <Fact>
    Public Sub Decr_start_refuses_a_bad_header_footer_rot_or_body()
        Dim fw As New Firewall2
        fw.Encr_start(Ip("A"c, "B"c, 10, 20), 11, 7, New Byte() {12, 8, 3, &H30, 0, &H3B, 13})
        Dim spoil = Function(at As Integer, value As Byte) As Firewall_ret_t
                        ' Each spoiled copy starts from the untouched frame, and encr_buff stays
                        ' intact for the read in the last check.
                        Dim frame() As Byte = CType(fw.encr_buff.Clone(), Byte())
                        frame(at) = value
                        Return fw.Decr_start(frame).err_ret
                    End Function
        Assert.Equal(Firewall_ret_t.ERR_DECR_HEADER, spoil(1, 0))
        Assert.Equal(Firewall_ret_t.ERR_DECR_FOOTER, spoil(44, 0))
        Assert.Equal(Firewall_ret_t.ERR_DECR_ROT, spoil(3, 0))
        Assert.Equal(Firewall_ret_t.ERR_DECR_ROT, spoil(3, 8))
        ' One flipped bit in a data byte reaches the CRC check, which runs before the IP, index
        ' and length checks.
        Assert.Equal(Firewall_ret_t.ERR_DECR_CRC, spoil(20, fw.encr_buff(20) Xor 1))
    End Sub
End Class
