Imports System.Text
Public Class Form1

    ''' <summary>
    ''' Writes left on a reader that is not the maker's own (ReaderType 1); the writer hands back
    ''' what it has left when it closes.
    ''' </summary>
    Public TestLimited As Byte = 5
    ''' <summary>
    ''' 0 is the maker's own licensed reader, which cannot be recognised here, so every reader is 1.
    ''' </summary>
    Public ReaderType As Byte = 1
    Public Result As Integer
    Public Action_Recording_Temp As String = ""
    Public CardType_Item_Selected As Byte
    Public SCard_ShareMode As Integer = SCARD_SHARE_SHARED
    Public NTAG_Product_Name As Integer
    Public NTAGPageLen As Integer
    Public NTAG_Memory_Len As Integer
    Public NTAG_User_Memory_Len As Integer
    ''' <summary>
    ''' READ BINARY of 16 bytes; index 3 holds the page.
    ''' </summary>
    Public ReadBinaryAPDU() As Byte = {&HFF, &HB0, &H0, &H0, &H10}
    Public UID As String = ""
    Public CardActiveFlag As Boolean
    ''' <summary>
    ''' The product code of each entry of RequiredNTAG_Type.
    ''' </summary>
    Public NTAG_Type_Name_Code() As Integer = {210, 212, 213, 215, 216}

    Public Text_MsgBox_Info() As String = {
        "The start MAC address must be 12 hex digits.",
        "The count must be a whole number of 1 or more.",
        "No NFC reader was found.",
        "Plug in the reader and press Detect Readers.",
        "   - Connected.   ",
        "This reader's write quota is used up; restart the program to write more tags.",
        "   - UID: ",
        "The connection to the tag failed.",
        "No tag on the reader.",
        "Place a tag on the reader",
        "and try again.",
        "The tag's UID could not be read.",
        "The tag is not a supported NTAG (210, 212, 213, 215 or 216).",
        "The tag did not answer GET_VERSION.",
        "The tag could not be read.",
        "The tag is NTAG",
        " (required NTAG",
        "In manual mode this reader writes NTAG213 tags only.",
        "The tag is NTAG",
        "Every MAC address of the pool has been written.",
        "",
        "Auto write: waiting for a tag."}

    Public Text_Result_Info() As String = {
        "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
        "Writing the configuration page failed.",
        "Writing a page of the tag failed.",
        "   - MAC address written:  ",
        "   at ",
        "Write succeeded.",
        "The Bluetooth data could not be built.",
        "The tag holds ",
        " bytes, the message needs ",
        " bytes.",
        "Formatting failed at page "}

    Private hContext As IntPtr
    Private hCard As IntPtr
    Private Protocol As Integer
    Private retCode As Integer

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RequiredNTAG_Type.SelectedIndex = 2
        DetectReaders_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Lists the PC/SC readers, keeping the one selected (else the first), and returns the PC/SC
    ''' result.
    ''' </summary>
    Public Function DetectReaders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer Handles DetectReaders.Click
        Dim Selected As String = ReadersTable.Text
        Dim Size As Integer

        If hContext = IntPtr.Zero Then
            retCode = SCardEstablishContext(SCARD_SCOPE_USER, IntPtr.Zero, IntPtr.Zero, hContext)
            If retCode <> SCARD_S_SUCCESS Then
                Return retCode
            End If
        End If
        ReadersTable.Items.Clear()
        retCode = SCardListReaders(hContext, IntPtr.Zero, Nothing, Size)
        If retCode = SCARD_S_SUCCESS Then
            Dim Readers(Size - 1) As Byte
            retCode = SCardListReaders(hContext, IntPtr.Zero, Readers, Size)
            For Each Name As String In Encoding.ASCII.GetString(Readers, 0, Size).Split(Chr(0))
                If Name <> "" Then
                    ReadersTable.Items.Add(Name)
                End If
            Next
            ReaderType = 1
            ReadersTable.SelectedIndex = Math.Max(ReadersTable.Items.IndexOf(Selected), 0)
        End If
        Return retCode
    End Function

    ''' <summary>
    ''' Connects to the tag and identifies it. Returns 0 when connected and identified; 1 no reader,
    ''' 2 no tag, 3 connection failed, 4 UID not read, 5 GET_VERSION not answered, 6 not a
    ''' supported NTAG, 7 any other failure. The log goes to Action_Recording_Temp, and to
    ''' Action_Recording when the button itself was pressed.
    ''' </summary>
    Public Function Connect_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) As Integer Handles Connect_Button.Click
        Dim Resp(20) As Byte
        Dim Ret As Integer

        If sender Is Connect_Button Then
            Action_Recording_Temp = ""
        End If
        Try
            SCard_ShareMode = SCARD_SHARE_SHARED
            If ReadersTable.SelectedIndex < 0 Then
                Action_Recording_Temp += Text_MsgBox_Info(2) & vbCrLf
                Return 1
            End If
            If Not ConnectReader(ReadersTable.SelectedIndex) Then
                If retCode = SCARD_W_REMOVED_CARD Or retCode = SCARD_E_NO_SMARTCARD Then
                    If Not Test_Auto_Button.Checked Then
                        Action_Recording_Temp += Text_MsgBox_Info(8) & vbCrLf
                    End If
                    Return 2
                End If
                Action_Recording_Temp += Text_MsgBox_Info(7) & vbCrLf
                Return 3
            End If
            Action_Recording_Temp += Text_MsgBox_Info(4) & vbCrLf

            If APDUCommand(New Byte() {&HFF, &HCA, &H0, &H0, &H0}, 5, Resp, 21) <> &H9000 Then
                Action_Recording_Temp += Text_MsgBox_Info(11) & vbCrLf
                Return 4
            End If
            UID = BitConverter.ToString(Resp, 0, 7).Replace("-", "")
            Action_Recording_Temp += Text_MsgBox_Info(6) & UID & vbCrLf

            ' GET_VERSION through the reader's direct transmit; the answer is D5 43 00 and eight
            ' version bytes, of which byte 2 is the product type (04 NTAG) and byte 6 the storage size.
            Ret = APDUCommand(New Byte() {&HFF, &H0, &H0, &H0, &H3, &HD4, &H42, &H60}, 8, Resp, 21)
            If Ret < 0 Then
                Action_Recording_Temp += Text_MsgBox_Info(13) & vbCrLf
                Return 5
            End If
            NTAG_Product_Name = 0
            If Ret = &H9000 And Resp(2) = 0 And Resp(5) = &H4 Then
                Select Case Resp(9)
                    Case &HB
                        Set_NTAG(210, 20, 48, &H10)
                    Case &HE
                        Set_NTAG(212, 41, 128, &H25)
                    Case &HF
                        Set_NTAG(213, 45, 144, &H29)
                    Case &H11
                        Set_NTAG(215, 135, 504, &H83)
                    Case &H13
                        Set_NTAG(216, 231, 888, &HE3)
                End Select
            End If
            If NTAG_Product_Name = 0 Then
                Action_Recording_Temp += Text_MsgBox_Info(12) & vbCrLf
                Return 6
            End If
            Action_Recording_Temp += "   - " & Text_MsgBox_Info(18) & NTAG_Product_Name & vbCrLf
            CardActiveFlag = True
            Return 0
        Catch ex As Exception
            Action_Recording_Temp += Text_MsgBox_Info(14) & vbCrLf
            Return 7
        Finally
            If sender Is Connect_Button Then
                Action_Recording.Text += Action_Recording_Temp
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets the product, its size and where its configuration lies (CFG0, and AUTH0 as a byte
    ''' index of a full read), from NXP's datasheets.
    ''' </summary>
    Private Sub Set_NTAG(ByVal Name As Integer, ByVal Pages As Integer, ByVal User_Bytes As Integer, ByVal CFG0_Page As Byte)
        NTAG_Product_Name = Name
        NTAGPageLen = Pages
        NTAG_Memory_Len = Pages * 4
        NTAG_User_Memory_Len = User_Bytes
        NTAGWriteForm.Mirror_Config_Addr = CFG0_Page
        NTAGWriteForm.NTAG_Auth0_Address = CFG0_Page * 4 + 3
    End Sub

    ''' <summary>
    ''' Connects to the reader at Index with SCard_ShareMode; DIRECT needs no tag.
    ''' </summary>
    Public Function ConnectReader(ByVal Index As Integer) As Boolean
        TerminateCardConnection()
        If Index < 0 Or Index >= ReadersTable.Items.Count Then
            Return False
        End If
        Dim Protocols As Integer = SCARD_PROTOCOL_T0 Or SCARD_PROTOCOL_T1
        If SCard_ShareMode = SCARD_SHARE_DIRECT Then
            Protocols = 0
        End If
        retCode = SCardConnect(hContext, ReadersTable.Items(Index), SCard_ShareMode, Protocols, hCard, Protocol)
        If retCode <> SCARD_S_SUCCESS Then
            hCard = IntPtr.Zero
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Ends the card connection; True when it ended one.
    ''' </summary>
    Public Function TerminateCardConnection() As Boolean
        If hCard = IntPtr.Zero Then
            Return False
        End If
        retCode = SCardDisconnect(hCard, SCARD_LEAVE_CARD)
        hCard = IntPtr.Zero
        CardActiveFlag = False
        Return retCode = SCARD_S_SUCCESS
    End Function

    Public Sub Disconnect_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Disconnect_Button.Click
        If TerminateCardConnection() And sender Is Disconnect_Button Then
            Action_Recording.Text += "   - Disconnected.   " & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Sends the APDU and puts the answer's data in Response from index 0. Returns the status word
    ''' (&amp;H9000 on success), or the PC/SC error.
    ''' </summary>
    Public Function APDUCommand(ByVal APDU() As Byte, ByVal SendLength As Integer, ByRef Response() As Byte, ByVal ResponseLength As Integer) As Integer
        Dim Request As SCARD_IO_REQUEST
        Dim Buffer(ResponseLength + 1) As Byte
        Dim Length As Integer = Buffer.Length

        Request.dwProtocol = Protocol
        Request.cbPciLength = 8
        retCode = SCardTransmit(hCard, Request, APDU, SendLength, Request, Buffer, Length)
        If retCode <> SCARD_S_SUCCESS Then
            Return retCode
        End If
        Array.Copy(Buffer, Response, Math.Min(Length - 2, Response.Length))
        Return Buffer(Length - 2) * 256 + Buffer(Length - 1)
    End Function

    Public Sub RedLEDBUZ()
        LED_Buzzer(&H5D)
    End Sub

    Public Sub YellowLEDBUZ()
        LED_Buzzer(&HFF)
    End Sub

    Public Sub GreenLEDBUZ()
        LED_Buzzer(&HAE)
    End Sub

    ''' <summary>
    ''' The reader's escape command FF 00 40: LEDState sets the final red (bit 0) and green (bit 1)
    ''' LEDs with their masks and blinking; the buzzer sounds during the first blink. Opens a direct
    ''' connection when none is open.
    ''' </summary>
    Private Sub LED_Buzzer(ByVal LEDState As Byte)
        Dim Command() As Byte = {&HFF, &H0, &H40, LEDState, &H4, &H1, &H1, &H1, &H1}
        Dim Resp(1) As Byte
        Dim Returned As Integer

        If hCard = IntPtr.Zero Then
            SCard_ShareMode = SCARD_SHARE_DIRECT
            ConnectReader(ReadersTable.SelectedIndex)
        End If
        retCode = SCardControl(hCard, IOCTL_SCARD_ESCAPE, Command, Command.Length, Resp, Resp.Length, Returned)
    End Sub

    ''' <summary>
    ''' Appends to the result log file beside the program.
    ''' </summary>
    Public Sub SaveFile_Result(ByVal Text As String)
        IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location), "BT_NFC_Write_Result.txt"), Text)
    End Sub

    ''' <summary>
    ''' Opens the writer at the start MAC address with a pool of MAC_Count addresses.
    ''' </summary>
    Private Sub Run_NTAG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run_NTAG.Click
        Dim MAC As String = Trim(Start_MAC.Text)
        Dim Count As Integer

        If Len(MAC) <> 12 OrElse NTAGWriteForm.Check_String_Number(MAC, 1, 12) <> 0 Then
            MsgBox(Text_MsgBox_Info(0))
            Exit Sub
        End If
        If Not Integer.TryParse(MAC_Count.Text, Count) OrElse Count < 1 Then
            MsgBox(Text_MsgBox_Info(1))
            Exit Sub
        End If
        Run_NTAG.Enabled = False
        For I = 0 To 5
            NTAGWriteForm.Bluetooth_Panel.Controls("BT_MAC" & I).Text = Mid(MAC, I * 2 + 1, 2)
        Next
        NTAGWriteForm.MAC_Total_Number.Text = CStr(Count)
        NTAGWriteForm.MAC_Counter.Text = CStr(Count)
        NTAGWriteForm.Show()
    End Sub

    ''' <summary>
    ''' Shows the tag's whole memory in ReadAllData, a line a page, in hex and in ASCII.
    ''' </summary>
    Private Sub Read_All_Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Read_All_Data.Click
        Dim Hex As New StringBuilder()
        Dim ASCII As New StringBuilder()
        Dim Value As Byte

        Action_Recording_Temp = ""
        If Connect_Button_Click(sender, e) = 0 AndAlso NTAGWriteForm.Read_TAG_Memory() = 0 Then
            For Page = 0 To NTAGPageLen - 1
                Hex.Append(Page.ToString("X2") & ":  ")
                ASCII.Append(Page.ToString("X2") & ":  ")
                For I = 0 To 3
                    Value = NTAGWriteForm.User_Memory_Data(Page * 4 + I)
                    Hex.Append(Value.ToString("X2") & " ")
                    ASCII.Append(If(Value >= &H20 And Value < &H7F, Chr(Value), "."))
                Next
                Hex.AppendLine()
                ASCII.AppendLine()
            Next
            ReadAllData.DisplayAllData.Text = Hex.ToString()
            ReadAllData.DisplayAllASCIIData.Text = ASCII.ToString()
            ReadAllData.Show()
        End If
        Action_Recording.Text += Action_Recording_Temp
        TerminateCardConnection()
    End Sub

End Class
