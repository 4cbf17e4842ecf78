''' <summary>
''' Declares data only: an address held as four bytes from least to most significant, a result-code
''' enum, and a record pairing an address, index, length and result code.
''' </summary>
Public Structure IP_t
    Public ip_lsb As Byte
    Public ip_2 As Byte
    Public ip_3 As Byte
    Public ip_msb As Byte
End Structure
Public Enum Firewall_ret_t
    ''' <summary>
    ''' Only NO_ERR is set explicitly to 0; each later member takes the previous value plus one.
    ''' </summary>
    NO_ERR = 0
    ERR_DECR_ROT
    ERR_DECR_PAKET_LEN
    ERR_DECR_PAKET_INDEX
    ERR_DECR_IP
    ERR_DECR_CRC
    ERR_DECR_HEADER
    ERR_DECR_FOOTER
    DECR_DONE
    ERR_ENCR_ROT
    ERR_ENCR_PAKET_LEN
    ERR_ENCR_PAKET_INDEX
    ERR_ENCR_IP
    ENCR_DONE
End Enum
Public Structure Decr_Ret_t
    Public dvcIp_ret As IP_t
    Public index As Byte
    Public len As Byte
    Public err_ret As Firewall_ret_t
End Structure
