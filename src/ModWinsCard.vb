''' <summary>
''' The PC/SC calls of winscard.dll that Form1 uses, as Windows exports them, and their constants.
''' </summary>
Public Module ModWinsCard

    ''' <summary>
    ''' Form1 counts only SCARD_S_SUCCESS as success. When ConnectReader fails with either of the
    ''' next two codes, Connect_Button_Click returns 2 (no tag) rather than 3. These hex literals
    ''' have the top bit set, so they are negative Integers, matching the Integer the calls return.
    ''' </summary>
    Public Const SCARD_S_SUCCESS As Integer = 0
    Public Const SCARD_E_NO_SMARTCARD As Integer = &H8010000C
    Public Const SCARD_W_REMOVED_CARD As Integer = &H80100069

    Public Const SCARD_SCOPE_USER As Integer = 0

    Public Const SCARD_SHARE_EXCLUSIVE As Integer = 1
    ''' <summary>
    ''' Connect_Button_Click always sets shared. LED_Buzzer sets direct, and ConnectReader then asks
    ''' for no protocol, so the reader opens with no tag on it.
    ''' </summary>
    Public Const SCARD_SHARE_SHARED As Integer = 2
    Public Const SCARD_SHARE_DIRECT As Integer = 3

    ''' <summary>
    ''' These are ORed together so the reader may choose either; SCardConnect puts the chosen one in
    ''' Protocol for APDUCommand.
    ''' </summary>
    Public Const SCARD_PROTOCOL_T0 As Integer = 1
    Public Const SCARD_PROTOCOL_T1 As Integer = 2

    Public Const SCARD_LEAVE_CARD As Integer = 0

    ''' <summary>
    ''' SCARD_CTL_CODE(3500): the escape command of the reader, FILE_DEVICE_SMARTCARD (31h) shifted
    ''' by 16 plus the code shifted by 2.
    ''' </summary>
    Public Const IOCTL_SCARD_ESCAPE As Integer = &H310000 + 3500 * 4

    ''' <summary>
    ''' APDUCommand fills this as the protocol header, with cbPciLength 8, the size of these two
    ''' Integers.
    ''' </summary>
    Public Structure SCARD_IO_REQUEST
        Dim dwProtocol As Integer
        Dim cbPciLength As Integer
    End Structure

    Public Declare Function SCardEstablishContext Lib "winscard.dll" (ByVal dwScope As Integer, ByVal pvReserved1 As IntPtr, ByVal pvReserved2 As IntPtr, ByRef phContext As IntPtr) As Integer

    ''' <summary>
    ''' Called first with no buffer to learn the size, then again to fill it with the reader names,
    ''' each ended by a zero byte.
    ''' </summary>
    Public Declare Function SCardListReaders Lib "winscard.dll" Alias "SCardListReadersA" (ByVal hContext As IntPtr, ByVal mszGroups As IntPtr, ByVal mszReaders() As Byte, ByRef pcchReaders As Integer) As Integer

    Public Declare Function SCardConnect Lib "winscard.dll" Alias "SCardConnectA" (ByVal hContext As IntPtr, ByVal szReaderName As String, ByVal dwShareMode As Integer, ByVal dwPrefProtocol As Integer, ByRef phCard As IntPtr, ByRef ActiveProtocol As Integer) As Integer

    Public Declare Function SCardDisconnect Lib "winscard.dll" (ByVal hCard As IntPtr, ByVal Disposition As Integer) As Integer

    Public Declare Function SCardTransmit Lib "winscard.dll" (ByVal hCard As IntPtr, ByRef pioSendRequest As SCARD_IO_REQUEST, ByVal SendBuff() As Byte, ByVal SendBuffLen As Integer, ByRef pioRecvRequest As SCARD_IO_REQUEST, ByVal RecvBuff() As Byte, ByRef RecvBuffLen As Integer) As Integer

    Public Declare Function SCardControl Lib "winscard.dll" (ByVal hCard As IntPtr, ByVal dwControlCode As Integer, ByVal SendBuff() As Byte, ByVal SendBuffLen As Integer, ByVal RecvBuff() As Byte, ByVal RecvBuffLen As Integer, ByRef pcbBytesReturned As Integer) As Integer

End Module
