' Builds a tag message around one record that carries a six-byte device address, an optional
' device name and a class picked from a list, and writes it page by page through Form1's
' connection and APDU helpers. A write click connects and checks that the tag's product matches
' the one required in Form1. arrange_Input_Info then fills User_Memory_Data through
' Get_Payload_Bluetooth and Get_NDEF_Message, the page at Mirror_Config_Addr is written if the
' product needs it, and the buffer is sent from page 4 on. On success the address in the six boxes
' steps up by one and the counters and log move on. In auto mode Timer2 repeats the write click on
' each tick, and StopTimer2, ContinuTimer2 and PictureChange hold or stop it around dialogs.
' User_Memory_Data is the message image, the scratch output of TO_ASCII_CODE and the target of
' Read_TAG_Memory, so each of these overwrites what the others left.
Imports System.Text
Public Class NTAGWriteForm

    Structure NDEF_CARD_TYPE
        Dim NDEF_CARD_NOT_SUPPORTED As Byte
        Dim NDEF_CARD_TYPE_1 As Byte
        Dim NDEF_CARD_TYPE_2 As Byte
        Dim NDEF_CARD_TYPE_3 As Byte
        Dim NDEF_CARD_TYPE_4 As Byte
        Dim NDEF_CARD_TYPE_MIFARE As Byte
        Dim NDEF_CARD_TYPE_ICODE As Byte
    End Structure

    Structure NDEF_CARD_STATE
        Dim NDEF_CARD_INVALID As Byte
        Dim NDEF_CARD_INITIALISED As SByte
        Dim NDEF_CARD_READ_WRITE As Byte
        Dim NDEF_CARD_READ_ONLY As Byte
    End Structure

    ''' <summary>
    ''' Passed by reference to NDEF_CheckNdef; the native side sees the fields in declaration order,
    ''' so their order and widths (Byte and SByte members inside the nested structures, then two
    ''' Integer) decide the layout it reads.
    ''' </summary>
    Structure NDEF_CHK_NDEF_INFO
        Dim NdefCardType As NDEF_CARD_TYPE
        Dim NdefCardState As NDEF_CARD_STATE
        Dim Ndef_ActualMsgLength As Integer
        Dim Ndef_MaxMsgLength As Integer
    End Structure
    Declare Function NDEF_CheckNdef Lib "D:\PCSCNDEF.lib" (ByVal hCard As Integer, ByRef myNDEF As NDEF_CHK_NDEF_INFO) As Integer

    ''' <summary>
    ''' Card type codes 0 to 6 and card state codes 0 to 3, under the same names the structure
    ''' fields above carry.
    ''' </summary>
    Public Const NDEF_CARD_NOT_SUPPORTED = 0
    Public Const NDEF_CARD_TYPE_1 = 1
    Public Const NDEF_CARD_TYPE_2 = 2
    Public Const NDEF_CARD_TYPE_3 = 3
    Public Const NDEF_CARD_TYPE_4 = 4
    Public Const NDEF_CARD_TYPE_MIFARE = 5
    Public Const NDEF_CARD_TYPE_ICODE = 6

    Public Const NDEF_CARD_INVALID = 0
    Public Const NDEF_CARD_INITIALISED = 1
    Public Const NDEF_CARD_READ_WRITE = 2
    Public Const NDEF_CARD_READ_ONLY = 3

    Dim NDEF_Write_Data(63) As Byte

    Dim Language_Code(11) As String
    Dim BT_Device_Class_Code(5) As String

    Dim Old_Color As Color

    ''' <summary>
    ''' Tag byte written at index 0 of User_Memory_Data; together with the end byte it frames the
    ''' message as a TLV.
    ''' </summary>
    Dim NDEF_Message_TLV As Byte = &H3
    ''' <summary>
    ''' Placeholder for index 1 until Get_NDEF_Message computes the real length; afterwards it holds
    ''' that byte, which is FF when the three-byte length form is used.
    ''' </summary>
    Dim NDEF_Message_Len As Byte = 0
    Dim NDEF_Message_End_Data As Byte = &HFE

    ''' <summary>
    ''' Count of records built so far; arrange_Input_Info resets it to 0 before the payload builder
    ''' runs and raises it afterwards. The two length fields are Byte, so each payload length stays
    ''' within 255.
    ''' </summary>
    Dim PayloadNumber As Byte = 0
    Dim Payload1_Len As Byte = 0
    Dim Payload2_Len As Byte = 0

    Dim Payload_Text_Type As Byte = &H54
    Dim Payload_URI_Type As Byte = &H55
    Dim Payload_URI_Protocol_Field As Byte = &H1
    Dim Indentifier_Code As Byte = &H91

    Dim NDEF_Link_TEL_Type As String = "Sp"
    Dim NDEF_Link_TEL_Type_Len As Byte = 2
    Dim NDEF_vCard_Type As String = "text/x-vCard"
    Dim NDEF_vCard_Type_Len As Byte = 12

    Dim Payload_vCard_Begin As String = "BEGIN:VCARD" & vbCrLf & "VERSION:2.1" & vbCrLf
    Dim Payload_vCard_Name As String = "N:"
    Dim Payload_vCard_FName As String = "FN:"
    Dim Payload_vCard_TELCell As String = "TEL;CEL" & "L:"
    Dim Payload_vCard_TELWORK As String = "TEL;WOR" & "K:"
    Dim Payload_vCard_End As String = "END:VCARD" & vbCrLf

    ''' <summary>
    ''' Running write index while Get_NDEF_Message builds the message and, afterwards, the total
    ''' byte count including the end byte, which the page loops read; the starting 160 is replaced
    ''' on every build.
    ''' </summary>
    Dim User_Memory_Len As Integer = 160
    Dim Page_Number As Byte = 40

    ''' <summary>
    ''' Payload buffers of 891 bytes; only the first Payload1_Len or Payload2_Len bytes are
    ''' meaningful.
    ''' </summary>
    Dim Payload1_Data(890) As Byte
    Dim PayLoad2_Data(890) As Byte

    ''' <summary>
    ''' Image of tag memory, 924 bytes or 231 four-byte pages. arrange_Input_Info clears it from
    ''' index 0 to Form1.NTAG_User_Memory_Len inclusive, so that length must stay below 924.
    ''' </summary>
    Public User_Memory_Data(923) As Byte

    ''' <summary>
    ''' Record flags: 0 means the kind is absent, 1 that it is the first record and 2 the second;
    ''' Get_NDEF_Message picks the record header byte from them.
    ''' </summary>
    Public PlainText_record As Byte
    Public TEL_Record As Byte
    Public Link_Record As Byte
    Public vCard_Record As Byte
    Public MailTo_Record As Byte
    Public BT_Record As Byte
    Public WiFi_Record As Byte
    Public APP_Record As Byte

    ''' <summary>
    ''' Only the first 9 bytes are sent: five header bytes, with the page number at index 3 and 4 at
    ''' index 4 for the four data bytes that follow at 5 to 8.
    ''' </summary>
    Dim WriteNTAGBinaryAPDU(20) As Byte
    Dim NTAG_Block_Address As Byte
    Dim Tag_UID_Index As Boolean

    Dim Add_Counter_Index As Boolean
    ''' <summary>
    ''' Page that receives a one-page write before the message, for products other than 1 and 2; it
    ''' is set outside this class.
    ''' </summary>
    Public Mirror_Config_Addr As Byte
    Dim Mirror_Start_Addr As Byte
    Dim NTAG_Address_Len As Integer

    Public NTAG_PS_Required As Byte
    Public NTAG_Auth0_Address As Integer
    Dim Test_Loop As Boolean = False
    Dim Timer2_Start_Index As Boolean = False
    Dim EventResult_Temp As String = ""
    Dim L_Temp(9) As String
    Dim iLoop As Byte = 0
    Dim Status_Check_Index As Byte
    Dim Ex_Index As Byte = 0
    Dim Total_Test_Numbers As Integer = 0
    Dim Passed_Numbers As Integer = 0
    Dim Failed_Numbers As Integer = 0
    Public UID As String = ""

    Dim resultTemp As Byte
    ''' <summary>
    ''' Address the next attempt will write, as a 48-bit number in the low bits; it is refilled from
    ''' the six boxes after each successful write.
    ''' </summary>
    Public Next_Mac_Addr As ULong = 0
    ''' <summary>
    ''' Writes still allowed while Form1.ReaderType is nonzero; each success lowers it and 0 blocks
    ''' further writes. Load and Close exchange it with Form1.
    ''' </summary>
    Dim TestLimited As Byte = 5
    ''' <summary>
    ''' First data byte of the page written at Mirror_Config_Addr in NDEF_Write_Click.
    ''' </summary>
    Public Mirror_Index As Byte = &H4

    ''' <summary>
    ''' Hands the remaining write budget back to Form1 and ends the card connection; Timer2 is
    ''' stopped before closing so no tick calls the write handler on a closed form.
    ''' </summary>
    Private Sub Close_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close_Button.Click
        Form1.TestLimited = Me.TestLimited
        Form1.Run_NTAG.Enabled = True
        NDEF_AutoWrite.Image = My.Resources.AutoWriteWriting
        Form1.TerminateCardConnection()
        Timer2.Enabled = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Performs one write attempt, started by the button or by Timer2_Tick: detect readers,
    ''' connect, check the product, build the message, write the configuration page if the product
    ''' needs it, write the message pages, then advance the address and counters. Each failure exits
    ''' early after a signal and a message. Only a full success lowers the budget and advances the
    ''' address.
    ''' </summary>
    Private Sub NDEF_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDEF_Write.Click
        Dim result As Integer
        ' Reader detection runs before every attempt; its return value is stored in Form1.Result
        ' and not checked here.
        Form1.Result = Form1.DetectReaders_Click(Form1.DetectReaders, New System.EventArgs())

        ' A zero budget in Form1 is copied here, so this form's count cannot stay above an
        ' exhausted Form1 budget.
        If Form1.TestLimited = 0 Then
            Me.TestLimited = 0
        End If
        ' The budget applies only to readers with a nonzero type. PictureChange stops Timer2 and
        ' disables the write buttons before it shows the dialog.
        If Form1.ReaderType <> 0 And Me.TestLimited = 0 Then
            PictureChange(My.Resources._Error, Form1.Text_MsgBox_Info(5))
            Exit Sub
        End If
        Form1.Action_Recording_Temp = ""
        Form1.CardType_Item_Selected = 3
        result = Form1.Connect_Button_Click(sender, e)

        Dim Temp1 As String
        Dim Resp(20) As Byte
        ' The timer is held while a message box is shown, so no tick re-enters the write.
        Dim Timer2_Was_Enabled As Boolean

        If result <> 0 Then

            If Timer2.Enabled = True Then
                Timer2.Enabled = False
            End If

            ' The code is saved because ConnectReader below overwrites result; it is restored
            ' before the message is chosen.
            resultTemp = CByte(result)
            ' Code 2 in auto mode passes silently, without the disconnect and red signal, so
            ' polling simply retries on the next tick. Otherwise the card is disconnected and the
            ' reader is opened in SCARD_SHARE_DIRECT mode, which PC/SC allows without a card
            ' present. Form1.RedLEDBUZ is called and the reader is closed again.
            If Not (result = 2 And Form1.Test_Auto_Button.Checked = True) Then
                Form1.Disconnect_Button_Click(sender, e)
                Form1.Action_Recording_Temp += "   - Disconnected.   " & vbCrLf
                Form1.SCard_ShareMode = SCARD_SHARE_DIRECT
                result = Form1.ConnectReader(Form1.ReadersTable.SelectedIndex)
                Form1.RedLEDBUZ()
                Form1.Disconnect_Button_Click(sender, e)
            End If
            result = resultTemp
            ' Each known code picks its own message text. Codes above 6 share one text and
            ' negative codes show none. Example: code 9 shows Text_MsgBox_Info(14), while code 2
            ' shows a message only in manual mode.
            Select Case result
                Case 1
                    MessageBox.Show(Form1.Text_MsgBox_Info(2) & vbCrLf & Form1.Text_MsgBox_Info(3))
                Case 3
                    MsgBox(Form1.Text_MsgBox_Info(7))
                Case 2
                    If Form1.Test_Manual_Button.Checked = True Then
                        MsgBox(Form1.Text_MsgBox_Info(8) & vbCrLf & Form1.Text_MsgBox_Info(9) & vbCrLf & Form1.Text_MsgBox_Info(10))
                    End If
                Case 4
                    MsgBox(Form1.Text_MsgBox_Info(11))
                Case 6
                    MsgBox(Form1.Text_MsgBox_Info(12))
                Case 5
                    MsgBox(Form1.Text_MsgBox_Info(13))
                Case Else
                    If result > 6 Then
                        MsgBox(Form1.Text_MsgBox_Info(14))
                    End If
            End Select
            ' Outside manual mode polling resumes after any connect failure, even if Timer2 was
            ' off when the button was clicked.
            If Timer2.Enabled = False Then
                If Form1.Test_Manual_Button.Checked = False Then
                    Timer2.Enabled = True
                End If
            End If
            Exit Sub
        End If
        ' The tag's product must match the one chosen in Form1. The timer is paused until the
        ' message box is closed.
        If Not Form1.NTAG_Product_Name = Form1.NTAG_Type_Name_Code(Form1.RequiredNTAG_Type.SelectedIndex) Then

            ' StopTimer2 also ends the card connection when the timer was running; ContinuTimer2
            ' restarts it only in auto mode.
            StopTimer2()
            Form1.YellowLEDBUZ()

            Form1.Disconnect_Button_Click(sender, e)
            MsgBox(Form1.Text_MsgBox_Info(15) & Form1.NTAG_Product_Name & Form1.Text_MsgBox_Info(16) & Form1.NTAG_Type_Name_Code(Form1.RequiredNTAG_Type.SelectedIndex) & ").")
            ContinuTimer2()
            Form1.Action_Recording_Temp += Form1.Text_MsgBox_Info(15) & Form1.NTAG_Product_Name & Form1.Text_MsgBox_Info(16) & Form1.NTAG_Type_Name_Code(Form1.RequiredNTAG_Type.SelectedIndex) & ")."
            Exit Sub
        End If
        ' In manual mode with a nonzero reader type, only product 213 may be written.
        If Form1.Test_Manual_Button.Checked = True And Form1.ReaderType <> 0 Then
            If Not (Form1.NTAG_Product_Name = 213) Then
                Form1.YellowLEDBUZ()
                Form1.Disconnect_Button_Click(sender, e)
                Timer2_Was_Enabled = Timer2.Enabled
                Timer2.Enabled = False
                MessageBox.Show(Form1.Text_MsgBox_Info(17))
                Timer2.Enabled = Timer2_Was_Enabled
                Exit Sub
            End If
        Else
            Me.EventResult.Text = Form1.Text_MsgBox_Info(18) & Form1.NTAG_Product_Name & " ." & vbCrLf
        End If

        ' Restores the background colour saved in Load.
        EventResult.BackColor = Old_Color
        EventResult.Text = ""
        ' The header is rebuilt for each attempt because the loops below overwrite index 3 with
        ' page numbers.
        WriteNTAGBinaryAPDU(0) = &HFF
        WriteNTAGBinaryAPDU(1) = &HD6
        WriteNTAGBinaryAPDU(2) = &H0
        WriteNTAGBinaryAPDU(3) = NTAG_Block_Address
        WriteNTAGBinaryAPDU(4) = &H4


        ' Fills User_Memory_Data and User_Memory_Len; on 0 EventResult already names the reason
        ' and nothing has been sent to the tag.
        result = arrange_Input_Info()
        If result = 0 Then
            Exit Sub
        End If

        ' Products 1 and 2 skip the extra page. Other products get one page at Mirror_Config_Addr
        ' holding Mirror_Index, 0, 0 and FF, written before any message page.
        If Form1.NTAG_Product_Name = 1 Or Form1.NTAG_Product_Name = 2 Then
        Else
            WriteNTAGBinaryAPDU(3) = Mirror_Config_Addr
            WriteNTAGBinaryAPDU(6) = &H0
            WriteNTAGBinaryAPDU(8) = &HFF
            WriteNTAGBinaryAPDU(5) = Mirror_Index
            WriteNTAGBinaryAPDU(7) = 0
            ' Sends 9 bytes with a 21-byte response buffer; only status 9000 counts as success.
            result = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
            If Not (result = &H9000) Then
                Form1.Disconnect_Button_Click(sender, e)
                Form1.Action_Recording_Temp += "   - Disconnected.   " & vbCrLf
                Form1.SCard_ShareMode = SCARD_SHARE_DIRECT
                result = Form1.ConnectReader(Form1.ReadersTable.SelectedIndex)
                Form1.RedLEDBUZ()
                Form1.Disconnect_Button_Click(sender, e)
                Timer2_Was_Enabled = Timer2.Enabled
                Timer2.Enabled = False
                MsgBox(Form1.Text_Result_Info(22))
                Timer2.Enabled = Timer2_Was_Enabled
                Exit Sub
            End If
        End If

        ' Buffer index 0 goes to tag page 4, so page p holds buffer bytes 4(p-4) to 4(p-4)+3.
        ' Example: User_Memory_Len 78 gives the bound 77/4 = 19.25, so pages 4 to 23 carry 80
        ' bytes. That is two more than the message, and those two bytes are whatever the buffer
        ' holds there.
        For Page_Index = 0 To (User_Memory_Len - 1) / 4
            WriteNTAGBinaryAPDU(3) = Page_Index + &H4
            For I = 0 To 3
                WriteNTAGBinaryAPDU(I + 5) = User_Memory_Data(Page_Index * 4 + I)
            Next

            result = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)

            ' A failed page is counted in MAC_Failed but leaves the address unchanged, so the next
            ' attempt writes the same address again. Pages already written stay on the tag.
            If Not (result = &H9000) Then
                Form1.Disconnect_Button_Click(sender, e)
                Form1.Action_Recording_Temp += "   - Disconnected.   " & vbCrLf
                Form1.SCard_ShareMode = SCARD_SHARE_DIRECT
                result = Form1.ConnectReader(Form1.ReadersTable.SelectedIndex)
                Form1.RedLEDBUZ()
                Form1.Disconnect_Button_Click(sender, e)

                Timer2_Was_Enabled = Timer2.Enabled
                Timer2.Enabled = False
                MsgBox(Form1.Text_Result_Info(23))
                MAC_Failed.Text = Val(MAC_Failed.Text) + 1
                Timer2.Enabled = Timer2_Was_Enabled
                Exit Sub
            End If
        Next
        ' The log line lists the six address bytes as the boxes show them, before they are
        ' advanced.
        Temp1 = Form1.Text_Result_Info(24) & BT_MAC0.Text & "  " & BT_MAC1.Text & "  " & BT_MAC2.Text & "  " & BT_MAC3.Text & "  " & BT_MAC4.Text & "  " & BT_MAC5.Text
        Form1.Action_Recording_Temp += Temp1 & Form1.Text_Result_Info(25) & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf
        EventResult.Text += Form1.Text_Result_Info(26)

        ' Only a complete write uses up budget.
        If Form1.ReaderType <> 0 Then
            Me.TestLimited -= 1
        End If

        Form1.GreenLEDBUZ()
        ' MAC_Counter counts addresses still to write and MAC_Tested_Number those written; both
        ' pass through CDbl, so a box holding non-numeric text raises an exception here.
        MAC_Counter.Text = CStr(CDbl(MAC_Counter.Text) - 1)
        MAC_Tested_Number.Text = CStr(CDbl(MAC_Tested_Number.Text) + 1)
        ' The address is advanced before Next_Mac_Addr is read, so that field holds the address
        ' the next attempt will write.
        MAC_Address_PlusOne()

        ' Joins &H0000 and the six two-digit boxes into one hex literal that CULng accepts.
        ' Example: boxes 12 34 56 78 9A BC give the value 123456789ABC hex.
        Next_Mac_Addr = CULng("&H" & "0000" & BT_MAC0.Text & BT_MAC1.Text & BT_MAC2.Text & BT_MAC3.Text & BT_MAC4.Text & BT_MAC5.Text)
        Form1.Action_Recording.Text += Form1.Action_Recording_Temp + vbCrLf
        Form1.SaveFile_Result(Form1.Action_Recording_Temp & vbCrLf)
        ' When the pool reaches zero, the dialog stops the timer and disables the write buttons,
        ' and the method returns before the disconnect below.
        If CDbl(MAC_Counter.Text) = 0 Then
            PictureChange(My.Resources.Good, Form1.Text_MsgBox_Info(19))
            Exit Sub
        End If
        Form1.Disconnect_Button_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds one to the address held in the six boxes, read as a 48-bit number with BT_MAC0 most
    ''' significant. A box at FF becomes 0 and the carry moves to the box on its left. Example: 12
    ''' 34 56 78 9A FF becomes 12 34 56 78 9B 00, and FF FF FF FF FF FF wraps to all zeros.
    ''' </summary>
    Private Sub MAC_Address_PlusOne()
        If Convert.ToInt32(BT_MAC5.Text, 16) = 255 Then
            ' CStr(0) yields "0"; the TextChanged handler pads it to "00", just as it pads a
            ' one-digit Hex result such as "A".
            BT_MAC5.Text = CStr(0)
            If Convert.ToInt32(BT_MAC4.Text, 16) = 255 Then
                BT_MAC4.Text = CStr(0)
                If Convert.ToInt32(BT_MAC3.Text, 16) = 255 Then
                    BT_MAC3.Text = CStr(0)
                    If Convert.ToInt32(BT_MAC2.Text, 16) = 255 Then
                        BT_MAC2.Text = CStr(0)
                        If Convert.ToInt32(BT_MAC1.Text, 16) = 255 Then
                            BT_MAC1.Text = CStr(0)
                            If Convert.ToInt32(BT_MAC0.Text, 16) = 255 Then
                                BT_MAC0.Text = CStr(0)
                            Else
                                BT_MAC0.Text = Hex(Convert.ToInt32(BT_MAC0.Text, 16) + 1)
                            End If
                        Else
                            BT_MAC1.Text = Hex(Convert.ToInt32(BT_MAC1.Text, 16) + 1)
                        End If
                    Else
                        BT_MAC2.Text = Hex(Convert.ToInt32(BT_MAC2.Text, 16) + 1)
                    End If
                Else
                    BT_MAC3.Text = Hex(Convert.ToInt32(BT_MAC3.Text, 16) + 1)
                End If
            Else
                BT_MAC4.Text = Hex(Convert.ToInt32(BT_MAC4.Text, 16) + 1)
            End If
        Else
            BT_MAC5.Text = Hex(Convert.ToInt32(BT_MAC5.Text, 16) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Builds the full message into User_Memory_Data. It resets every record flag and the record
    ''' count, clears the buffer, builds the address payload as the first record, then frames it.
    ''' Returns 1 on success, or 0 with the reason in EventResult.
    ''' </summary>
    Public Function arrange_Input_Info()
        Dim temp As Byte
        PlainText_record = 0
        TEL_Record = 0
        Link_Record = 0
        vCard_Record = 0
        MailTo_Record = 0
        BT_Record = 0
        WiFi_Record = 0
        APP_Record = 0
        PayloadNumber = 0
        Mirror_Start_Addr = 0
        ' The clear matters because TO_ASCII_CODE leaves the name in this buffer and the page loop
        ' sends whole pages, so bytes past the end byte reach the tag.
        For I = 0 To Form1.NTAG_User_Memory_Len
            User_Memory_Data(I) = &H0
        Next
        temp = Get_Payload_Bluetooth()
        If temp = 0 Then
            Me.EventResult.Text = Form1.Text_Result_Info(27)
            Return 0
        End If
        ' The payload became record 1 inside Get_Payload_Bluetooth because the count was 0 there;
        ' the count is raised only now, so Get_NDEF_Message sees PayloadNumber 1.
        PayloadNumber += 1

        temp = Get_NDEF_Message()
        If temp = 0 Then
            ' The message is larger than the tag's user memory; the text shows both sizes.
            Me.EventResult.Text = Form1.Text_Result_Info(28) & Form1.NTAG_User_Memory_Len & Form1.Text_Result_Info(29) & User_Memory_Len & Form1.Text_Result_Info(30)
            Return 0
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Frames the built records as a TLV in User_Memory_Data: tag byte, length, record header,
    ''' payloads, then the end byte. Returns 0 when the result exceeds Form1.NTAG_User_Memory_Len
    ''' and 1 otherwise. User_Memory_Len ends as the total byte count.
    ''' </summary>
    Private Function Get_NDEF_Message()
        User_Memory_Data(0) = NDEF_Message_TLV
        ' Overwritten below once the real length is known.
        User_Memory_Data(1) = NDEF_Message_Len

        ' Picks the first-record header byte from the flags. For the single address record this
        ' form builds (PayloadNumber 1, BT_Record 1, all other flags 0) only the third test holds,
        ' so byte 2 becomes DA.
        If ((PlainText_record = 1) Or (TEL_Record = 1) And (PayloadNumber = 1) Or ((PayloadNumber = 1) And (Link_Record = 1) Or ((PayloadNumber = 1) And (MailTo_Record = 1)))) Then
            User_Memory_Data(2) = &HD1
        ElseIf ((PayloadNumber = 1) And (vCard_Record = 1)) Then
            User_Memory_Data(2) = &HD2
        ElseIf ((PayloadNumber = 1) And ((BT_Record = 1) Or ((PayloadNumber = 1) And (WiFi_Record = 1)))) Then
            User_Memory_Data(2) = &HDA
        ElseIf ((PayloadNumber = 1) And (APP_Record = 1)) Then
            User_Memory_Data(2) = &HD4
        End If

        ' A flag of 2 replaces that byte with the matching second-record value.
        If (TEL_Record = 2) Or (Link_Record = 2) Or (MailTo_Record = 2) Then
            User_Memory_Data(2) = &H91
        ElseIf (vCard_Record = 2) Then
            User_Memory_Data(2) = &H92
        ElseIf ((BT_Record = 2) Or (WiFi_Record = 2)) Then
            User_Memory_Data(2) = &H9A
        ElseIf (APP_Record = 2) Then
            User_Memory_Data(2) = &H94
        End If

        ' Fixed bytes at indices 3 to 38 come before the first payload, with Payload1_Len at index
        ' 4; setting User_Memory_Len to 39 makes it the index where the payload starts.
        If BT_Record = 1 Then
            User_Memory_Data(3) = &H20
            User_Memory_Data(4) = Payload1_Len

            User_Memory_Data(5) = &H1
            User_Memory_Data(6) = &H61
            User_Memory_Data(7) = &H70
            User_Memory_Data(8) = &H70
            User_Memory_Data(9) = &H6C
            User_Memory_Data(10) = &H69
            User_Memory_Data(11) = &H63
            User_Memory_Data(12) = &H61
            User_Memory_Data(13) = &H74
            User_Memory_Data(14) = &H69
            User_Memory_Data(15) = &H6F
            User_Memory_Data(16) = &H6E
            User_Memory_Data(17) = &H2F
            User_Memory_Data(18) = &H76
            User_Memory_Data(19) = &H6E
            User_Memory_Data(20) = &H64
            User_Memory_Data(21) = &H2E
            User_Memory_Data(22) = &H62
            User_Memory_Data(23) = &H6C
            User_Memory_Data(24) = &H75
            User_Memory_Data(25) = &H65
            User_Memory_Data(26) = &H74
            User_Memory_Data(27) = &H6F
            User_Memory_Data(28) = &H6F
            User_Memory_Data(29) = &H74
            User_Memory_Data(30) = &H68
            User_Memory_Data(31) = &H2E
            User_Memory_Data(32) = &H65
            User_Memory_Data(33) = &H70
            User_Memory_Data(34) = &H2E
            User_Memory_Data(35) = &H6F
            User_Memory_Data(36) = &H6F
            User_Memory_Data(37) = &H62
            User_Memory_Data(38) = &H30
            User_Memory_Len = 39
        End If

        ' Copies payload 1 directly after the header.
        For I = 0 To Payload1_Len - 1
            User_Memory_Data(User_Memory_Len + I) = Payload1_Data(I)
        Next

        User_Memory_Len += Payload1_Len
        ' Runs only with two records. It appends a fixed five-byte header carrying Payload2_Len at
        ' its third byte, then payload 2; Mirror_Start_Addr keeps the index where payload 2
        ' begins.
        If (PayloadNumber = 2) Then
            User_Memory_Data(User_Memory_Len) = &H51
            User_Memory_Data(User_Memory_Len + 1) = &H2
            User_Memory_Data(User_Memory_Len + 2) = Payload2_Len
            User_Memory_Data(User_Memory_Len + 3) = &H53
            User_Memory_Data(User_Memory_Len + 4) = &H70
            User_Memory_Len += 5
            Mirror_Start_Addr += User_Memory_Len
            For I = 0 To Payload2_Len - 1
                User_Memory_Data(User_Memory_Len + I) = PayLoad2_Data(I)
            Next
            User_Memory_Len += Payload2_Len
        End If

        ' The TLV length leaves out its own two bytes and the end byte, which is not counted yet.
        ' Example: a 39-byte header plus a 38-byte payload gives User_Memory_Len 77 and a length
        ' of 75. The end byte goes at index 77, for 78 bytes in all. A length above 254 takes the
        ' three-byte form FF, high byte, low byte, so the message moves up by two bytes.
        If User_Memory_Len - 2 > 254 Then
            ' Array.Copy handles an overlapping copy within one array, so the records move two
            ' places right intact. Example: User_Memory_Len 300 gives length 298, stored as FF 01
            ' 2A. User_Memory_Len then becomes 302 and the end byte lands at index 302.
            Array.Copy(User_Memory_Data, 2, User_Memory_Data, 4, User_Memory_Len - 2)
            User_Memory_Data(2) = (User_Memory_Len - 2) \ 256
            User_Memory_Data(3) = (User_Memory_Len - 2) Mod 256
            User_Memory_Data(1) = &HFF
            User_Memory_Len += 2
        Else
            User_Memory_Data(1) = User_Memory_Len - 2
        End If
        ' Kept for the next build; in the long form it holds FF rather than the length.
        NDEF_Message_Len = User_Memory_Data(1)
        User_Memory_Data(User_Memory_Len) = &HFE
        User_Memory_Len += 1

        ' Compared with the final count including the end byte, so a message that exactly fills
        ' user memory is accepted.
        If Form1.NTAG_User_Memory_Len < User_Memory_Len Then
            Return 0
        End If
        Return 1

    End Function

    ''' <summary>
    ''' Builds the address payload in PayLoad2_Data. Byte 0 is the running length, byte 1 stays 0,
    ''' and the six address bytes sit at 2 to 7 in reverse box order, BT_MAC5 first. Groups follow,
    ''' each starting with the count of bytes after it: an optional name, a class group of 04, 0D
    ''' and three bytes, and a list group. Example with no name and class 1: the length goes 8, then
    ''' 13, then 19. Always returns 1.
    ''' </summary>
    Private Function Get_Payload_Bluetooth()
        Dim temp As Integer

        ' Trimmed in the box itself, so TO_ASCII_CODE's own trim gives the same text and
        ' GetByteCount matches the byte count it returns.
        BT_DeviceName.Text = Trim(BT_DeviceName.Text)

        Payload2_Len = 0
        PayLoad2_Data(0) = &H8
        PayLoad2_Data(1) = 0
        PayLoad2_Data(2) = Val("&H" & BT_MAC5.Text)
        PayLoad2_Data(3) = Val("&H" & BT_MAC4.Text)
        PayLoad2_Data(4) = Val("&H" & BT_MAC3.Text)
        PayLoad2_Data(5) = Val("&H" & BT_MAC2.Text)
        PayLoad2_Data(6) = Val("&H" & BT_MAC1.Text)
        PayLoad2_Data(7) = Val("&H" & BT_MAC0.Text)
        ' Names shorter than two characters are left out. Example: an eight-byte name sets byte 8
        ' to 9 (09 plus the name), puts the name at 10 to 17 and raises the length from 8 to 18.
        If Len(BT_DeviceName.Text) > 1 Then
            PayLoad2_Data(8) = System.Text.Encoding.UTF8.GetByteCount(BT_DeviceName.Text) + 1
            PayLoad2_Data(9) = &H9
            ' Mode 2 keeps line breaks. The UTF-8 bytes arrive in User_Memory_Data, which is only
            ' scratch at this point, and are copied out at once.
            temp = TO_ASCII_CODE(BT_DeviceName.Text, 2)
            For I = 0 To temp - 1
                PayLoad2_Data(I + 10) = User_Memory_Data(I)
            Next
            PayLoad2_Data(0) += temp + 2
        End If

        ' Each group starts at the current length, so its position depends on whether a name was
        ' added.
        PayLoad2_Data(PayLoad2_Data(0)) = &H4
        PayLoad2_Data(PayLoad2_Data(0) + 1) = &HD
        If (BT_Device_Class.SelectedIndex = 1) Then
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H80
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H6
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H4
        ElseIf (BT_Device_Class.SelectedIndex = 2) Then
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H20
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H6
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H8
        ElseIf (BT_Device_Class.SelectedIndex = 3) Then
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &HC
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H2
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H40
        ElseIf (BT_Device_Class.SelectedIndex = 4) Then
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H4
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H4
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H20
        ElseIf (BT_Device_Class.SelectedIndex = 5) Then
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H4
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H4
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H24
        End If

        ' Five bytes: the count byte, 0D and three class bytes.
        PayLoad2_Data(0) += 5

        ' List group: count 05 and type 03, followed by four bytes for classes 1 to 4.
        PayLoad2_Data(PayLoad2_Data(0)) = &H5
        PayLoad2_Data(PayLoad2_Data(0) + 1) = &H3
        If (BT_Device_Class.SelectedIndex = 1) Then
            'Printer Class
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H18
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H23
            PayLoad2_Data(PayLoad2_Data(0) + 5) = &H11

        ElseIf (BT_Device_Class.SelectedIndex = 2) Then
            'Camera Class
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H6
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H20
            PayLoad2_Data(PayLoad2_Data(0) + 5) = &H11

        ElseIf (BT_Device_Class.SelectedIndex = 3) Then
            'Smart Phone Class
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &HB
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H1E
            PayLoad2_Data(PayLoad2_Data(0) + 5) = &H11
        ElseIf (BT_Device_Class.SelectedIndex = 4) Then
            'Wearable Headset(Audio) Class
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &HB
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H1E
            PayLoad2_Data(PayLoad2_Data(0) + 5) = &H11
        ElseIf (BT_Device_Class.SelectedIndex = 5) Then
            'Wearable Headset(Audio, Rendering)Class
            PayLoad2_Data(PayLoad2_Data(0) + 2) = &H1
            PayLoad2_Data(PayLoad2_Data(0) + 3) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 4) = &H8
            PayLoad2_Data(PayLoad2_Data(0) + 5) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 6) = &HB
            PayLoad2_Data(PayLoad2_Data(0) + 7) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 8) = &HD
            PayLoad2_Data(PayLoad2_Data(0) + 9) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 10) = &HE
            PayLoad2_Data(PayLoad2_Data(0) + 11) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 12) = &HF
            PayLoad2_Data(PayLoad2_Data(0) + 13) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 14) = &H12
            PayLoad2_Data(PayLoad2_Data(0) + 15) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 16) = &H1E
            PayLoad2_Data(PayLoad2_Data(0) + 17) = &H11
            PayLoad2_Data(PayLoad2_Data(0) + 18) = &H24
            PayLoad2_Data(PayLoad2_Data(0) + 19) = &H11
            ' Class 5 lists more entries. Its count byte becomes 13 hex (19), the 18 bytes after
            ' 03 fill offsets 2 to 19, and the length gains 14 here plus the common 6. Example
            ' without a name: 13 becomes 33.
            PayLoad2_Data(PayLoad2_Data(0)) = &H13
            PayLoad2_Data(0) += 14
        End If
        PayLoad2_Data(0) += 6

        Payload2_Len = PayLoad2_Data(0)


        BT_Record = 2

        ' As the first payload, the data moves to Payload1_Data and BT_Record becomes 1.
        ' arrange_Input_Info always calls this with PayloadNumber 0, so this branch runs on every
        ' build.
        If PayloadNumber = 0 Then
            For I = 0 To Payload2_Len - 1
                Payload1_Data(I) = PayLoad2_Data(I)
            Next

            Payload1_Len = Payload2_Len
            Payload2_Len = 0
            BT_Record = 1
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Trims the text, applies the check for Check_Type, writes its UTF-8 bytes into
    ''' User_Memory_Data from index 0 and returns the byte count. Empty text and text that fails the
    ''' check both return 0, so callers cannot tell them apart. Type 1 removes hyphens, spaces and
    ''' parentheses and then accepts digits only. Type 7 needs the com.android. prefix. Types other
    ''' than 2 drop CR LF pairs.
    ''' </summary>
    Private Function TO_ASCII_CODE(ByVal InputText As String, ByVal Check_Type As Byte)
        Dim TempText As String = Trim(InputText)
        Dim NDEF_Text As String

        If Len(TempText) = 0 Then
            Return 0
        End If

        If (Check_Type <> 2) Then
            TempText = TempText.Replace(vbCrLf, "")
        End If

        If Check_Type = 1 Then
            TempText = TempText.Replace("-", "").Replace(" ", "").Replace("(", "").Replace(")", "")
            If Len(TempText) = 0 Then
                Return 0
            End If

            For I = 1 To Len(TempText)
                NDEF_Text = Mid(TempText, I, 1)
                If (NDEF_Text <> "0" And NDEF_Text <> "1" And NDEF_Text <> "2" And NDEF_Text <> "3" And NDEF_Text <> "4" And NDEF_Text <> "5" And NDEF_Text <> "6" And NDEF_Text <> "7" And NDEF_Text <> "8" And NDEF_Text <> "9") Then
                    Return 0
                End If
            Next
        End If

        If Check_Type = 7 Then
            NDEF_Text = Mid(TempText, 1, 12)
            If NDEF_Text <> "com.android." Then
                Return 0
            End If
        End If
        Dim bytes() As Byte
        bytes = System.Text.Encoding.UTF8.GetBytes(TempText)

        ' Overwrites the start of the shared buffer, so the caller must copy the bytes out before
        ' a message is built there.
        For I = 0 To bytes.Length - 1
            User_Memory_Data(I) = bytes(I)
        Next

        Return bytes.Length
    End Function

    ''' <summary>
    ''' Returns 0 when at least Length_Checked_Number characters remain from the 1-based
    ''' Start_Position and every character from there to the end of the string is a hex digit in
    ''' either case; otherwise it returns 1. Example: ("XYAB12", 3, 4) gives 0, and ("AB1G", 1, 2)
    ''' gives 1.
    ''' </summary>
    Public Function Check_String_Number(ByVal InputString As String, ByVal Start_Position As Byte, ByVal Length_Checked_Number As Byte)
        Dim Temp As String
        If (Len(InputString) - Start_Position + 1) < Length_Checked_Number Then
            Return 1
        End If
        For I = Start_Position To Len(InputString)
            Temp = UCase(Mid(InputString, I, 1))
            If (Temp <> "0" And Temp <> "1" And Temp <> "2" And Temp <> "3" And Temp <> "4" And Temp <> "5" And Temp <> "6" And Temp <> "7" And Temp <> "8" And Temp <> "9" And Temp <> "A" And Temp <> "B" And Temp <> "C" And Temp <> "D" And Temp <> "E" And Temp <> "F") Then
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Writes a one-record message for the text into NDEFWriteData: D1, 1 and 55 at indices 1, 2
    ''' and 4, 0 at index 5, one byte per character from index 6 via Asc, then FE. Byte 3 is the
    ''' character count plus one and byte 0 the index of the last text byte. Example: "ab" gives
    ''' byte 3 = 3, byte 0 = 7 and FE at index 8. Returns 3 for empty input, else 0.
    ''' </summary>
    Public Function ConvertToASCII(ByVal InputText As String, ByRef NDEFWriteData() As Byte) As Byte
        Dim TempText As String
        Dim I As Integer


        If Len(InputText) = 0 Then
            Return 3
        End If
        NDEFWriteData(1) = &HD1
        NDEFWriteData(2) = 1
        NDEFWriteData(4) = &H55
        NDEFWriteData(5) = 0

        TempText = Trim(InputText)

        For I = 6 To Len(TempText) + 5
            NDEFWriteData(I) = Asc(Mid(TempText, I - 5, 1))
        Next
        NDEFWriteData(3) = I - 5

        NDEFWriteData(0) = I - 1
        NDEFWriteData(I) = &HFE
        Return 0
    End Function

    ''' <summary>
    ''' Parses hex text into bytes from index 1 of NDEFWriteData and puts the count at index 0.
    ''' Spaces are dropped and the digits are read in pairs. Returns 3 for empty input, 1 for a
    ''' character that is neither hex nor space, 2 for no digits or an odd digit count, and 0 on
    ''' success. Example: "0a 1B" gives 0A, 1B with count 2, while "0a 1B2" returns 2.
    ''' </summary>
    Public Function ConvertToHex(ByVal InputText As String, ByRef NDEFWriteData() As Byte) As Byte
        Dim TempText As String
        Dim int_Text As String
        Dim Temp_Text As String = ""
        Dim II As Integer
        Dim JJ As Integer

        If Len(InputText) = 0 Then
            Return 3
        End If

        TempText = Trim(InputText)
        TempText = TempText.ToUpper()

        For I = 1 To Len(TempText)
            int_Text = Mid(TempText, I, 1)
            If (int_Text <> "0" And int_Text <> "1" And int_Text <> "2" And int_Text <> "3" And int_Text <> "4" And int_Text <> "5" And int_Text <> "6" And int_Text <> "7" And int_Text <> "8" And int_Text <> "9" And int_Text <> "A" And int_Text <> "B" And int_Text <> "C" And int_Text <> "D" And int_Text <> "E" And int_Text <> "F" And int_Text <> " ") Then
                Return 1
            End If
            If (Mid(TempText, I, 1) <> " ") Then
                Temp_Text = Temp_Text + Mid(TempText, I, 1)
            End If
        Next

        ' Regrouping puts a space after every second digit, so the loop below can step by three
        ' and read two characters at a time.
        TempText = ""
        For I = 1 To Len(Temp_Text)
            TempText = TempText + Mid(Temp_Text, I, 1)
            If I Mod 2 = 0 Then
                TempText = TempText + " "
            End If
        Next

        II = Len(Temp_Text)

        If Len(Temp_Text) = 0 Or II Mod 2 <> 0 Then
            Return 2
        End If
        JJ = 1

        For I = 1 To Len(TempText) Step 3
            NDEFWriteData(JJ) = Val("&H" & Mid(TempText, I, 2))
            JJ = JJ + 1
        Next
        NDEFWriteData(0) = JJ - 1
        Return 0
    End Function

    ''' <summary>
    ''' Fills the language and class lists only when nothing is selected yet, then selects the first
    ''' language and the last class. It saves EventResult's colour for NDEF_Write_Click to restore,
    ''' and takes Form1's budget when it is below this form's starting 5.
    ''' </summary>
    Private Sub NTAGWriteForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Lang_Code.SelectedItem = "" Then
            Language_Code(0) = "en"
            Language_Code(1) = "de"
            Language_Code(2) = "it"
            Language_Code(3) = "nl"
            Language_Code(4) = "fr"
            Language_Code(5) = "ru"
            Language_Code(6) = "kr"
            Language_Code(7) = "cn"
            Language_Code(8) = "uk"
            Language_Code(9) = "ca"
            Language_Code(10) = "es"
            Language_Code(11) = "zh"
            For I = 0 To 11
                Lang_Code.Items.Insert(I, Language_Code(I))
            Next
        End If
        Lang_Code.SelectedIndex = 0

        If BT_Device_Class.SelectedItem = "" Then
            BT_Device_Class_Code(0) = "Not Set"
            BT_Device_Class_Code(1) = "Printer"
            BT_Device_Class_Code(2) = "Camera"
            BT_Device_Class_Code(3) = "Smart Phone"
            BT_Device_Class_Code(4) = "Wearable Headset(Audio)"
            BT_Device_Class_Code(5) = "Wearable Headset(Audio, Rendering)"

            For I = 0 To 5
                BT_Device_Class.Items.Insert(I, BT_Device_Class_Code(I))
            Next
        End If
        ' Index 5 is the default class, which builds the longest list group in
        ' Get_Payload_Bluetooth.
        BT_Device_Class.SelectedIndex = 5
        BT_Device_Class.Enabled = True
        BT_Device_Class.Visible = True

        Bluetooth_Panel.Enabled = True

        Old_Color = EventResult.BackColor

        WriteNTAGBinaryAPDU(0) = &HFF
        WriteNTAGBinaryAPDU(1) = &HD6
        WriteNTAGBinaryAPDU(2) = &H0
        WriteNTAGBinaryAPDU(3) = NTAG_Block_Address
        WriteNTAGBinaryAPDU(4) = &H4

        If Form1.TestLimited < 5 Then
            Me.TestLimited = Form1.TestLimited
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases the box and pads a single digit with a leading zero, which MAC_Address_PlusOne
    ''' and the &amp;H concatenation in NDEF_Write_Click depend on; the caret goes after the second
    ''' character. The five handlers below do the same for the other boxes.
    ''' </summary>
    Private Sub BT_MAC0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC0.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC0.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC0.Text = Temp
        BT_MAC0.SelectionStart = 2
    End Sub

    Private Sub BT_MAC1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC1.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC1.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC1.Text = Temp
        BT_MAC1.SelectionStart = 2
    End Sub

    Private Sub BT_MAC2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC2.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC2.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC2.Text = Temp
        BT_MAC2.SelectionStart = 2
    End Sub

    Private Sub BT_MAC3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC3.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC3.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC3.Text = Temp
        BT_MAC3.SelectionStart = 2
    End Sub

    Private Sub BT_MAC4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC4.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC4.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC4.Text = Temp
        BT_MAC4.SelectionStart = 2
    End Sub

    Private Sub BT_MAC5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAC5.TextChanged
        Dim Temp As String
        Temp = Trim(BT_MAC5.Text.ToUpper())
        If Len(Temp) = 1 Then
            Temp = "0" + Temp
        End If
        BT_MAC5.Text = Temp
        BT_MAC5.SelectionStart = 2
    End Sub

    ''' <summary>
    ''' Zeroes pages 4 through (User_Memory_Len - 1) / 4 and stops with the red signal and a message
    ''' at the first failed page. It then writes product-specific bytes: pages 4 and 5 for products
    ''' 203, 213 and 212, and page 4 only for 223. The status of those last writes is not checked,
    ''' so the result is 0 whenever the zeroing passed.
    ''' </summary>
    Private Function Format_NTAG()
        Dim Resp(20) As Byte
        Dim Ret As Integer

        WriteNTAGBinaryAPDU(5) = &H0
        WriteNTAGBinaryAPDU(6) = &H0
        WriteNTAGBinaryAPDU(7) = &H0
        WriteNTAGBinaryAPDU(8) = &H0

        For Page_Index = 4 To (User_Memory_Len - 1) / 4
            WriteNTAGBinaryAPDU(3) = Page_Index

            Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)

            If Not (Ret = &H9000) Then
                Form1.RedLEDBUZ()
                EventResult.Text = Form1.Text_Result_Info(31) & Page_Index & " !"
                Return 1
            End If
        Next

        Select Case Form1.NTAG_Product_Name
            Case 203
                WriteNTAGBinaryAPDU(3) = &H4
                WriteNTAGBinaryAPDU(5) = &H1
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &HA0
                WriteNTAGBinaryAPDU(8) = &H10

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
                WriteNTAGBinaryAPDU(3) = &H5
                WriteNTAGBinaryAPDU(5) = &H44
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &H0
                WriteNTAGBinaryAPDU(8) = &HFE

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
            Case 213
                WriteNTAGBinaryAPDU(3) = &H4
                WriteNTAGBinaryAPDU(5) = &H1
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &HA0
                WriteNTAGBinaryAPDU(8) = &HC

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
                WriteNTAGBinaryAPDU(3) = &H5
                WriteNTAGBinaryAPDU(5) = &H34
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &H0
                WriteNTAGBinaryAPDU(8) = &HFE

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
            Case 223
                ' The page starts with 03, 00 and FE: the TLV tag byte, a zero length and the end
                ' byte that Get_NDEF_Message also uses.
                WriteNTAGBinaryAPDU(3) = &H4
                WriteNTAGBinaryAPDU(5) = &H3
                WriteNTAGBinaryAPDU(6) = &H0
                WriteNTAGBinaryAPDU(7) = &HFE
                WriteNTAGBinaryAPDU(8) = &H0
                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
            Case 212
                WriteNTAGBinaryAPDU(3) = &H4
                WriteNTAGBinaryAPDU(5) = &H1
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &H90
                WriteNTAGBinaryAPDU(8) = &HA

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
                WriteNTAGBinaryAPDU(3) = &H5
                WriteNTAGBinaryAPDU(5) = &H34
                WriteNTAGBinaryAPDU(6) = &H3
                WriteNTAGBinaryAPDU(7) = &H0
                WriteNTAGBinaryAPDU(8) = &HFE

                Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
        End Select

        Return 0
    End Function

    ''' <summary>
    ''' Writes an image read earlier by Read_TAG_Memory onto a second tag. It ends the current
    ''' connection, asks for the tag to be swapped, reconnects in SCARD_SHARE_EXCLUSIVE mode and
    ''' writes pages 4 to NTAG_Address_Len / 4 - 1. Unlike NDEF_Write_Click, the buffer index equals
    ''' the page number times 4, matching how the image was read. Returns 1 on a failed reconnect or
    ''' page write, else 0.
    ''' </summary>
    Private Function Copy_Tag_UserMemory()
        Dim Ret As Integer
        Dim bRet As Boolean

        Dim Resp(20) As Byte
        bRet = Form1.TerminateCardConnection()
        ' When the old connection can't be ended, the swap prompt and the reconnect are skipped
        ' and the writes go over the existing connection.
        If bRet Then
            EventResult.Text += "   - Disconnected.   " & vbCrLf
            MsgBox(" The source tag card has been disconnected." & vbCrLf & "Change a the other NTAG tag card onto the reader. Then press button.")
            Form1.SCard_ShareMode = SCARD_SHARE_EXCLUSIVE
            Try
                bRet = Form1.ConnectReader(Form1.ReadersTable.SelectedIndex)
                If bRet Then
                    EventResult.Text += "   - Connected.   " & vbCrLf
                End If
            Catch ex As Exception
                MsgBox(" No card on the reader or the reader is plugged out.")
                Return 1
            End Try
        End If
        ' Example: NTAG_Address_Len 180 writes pages 4 to 44 from buffer bytes 16 to 179.
        For Page_Index = 4 To (NTAG_Address_Len / 4) - 1
            WriteNTAGBinaryAPDU(3) = Page_Index
            For I = 0 To 3
                WriteNTAGBinaryAPDU(I + 5) = User_Memory_Data(Page_Index * 4 + I)
            Next
            Ret = Form1.APDUCommand(WriteNTAGBinaryAPDU, 9, Resp, 21)
            If Not (Ret = &H9000) Then
                Form1.RedLEDBUZ()
                EventResult.Text = "   -Failed Write Data To the block " & Page_Index & " !"
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Reads the tag into User_Memory_Data from index 0 and records its memory size in
    ''' NTAG_Address_Len for Copy_Tag_UserMemory. Each read yields 16 bytes, or four pages, so the
    ''' loop steps by 4; p2 is the first page of the last group and p1 + 1 its page count. Example:
    ''' NTAGPageLen 42 gives p1 = 1 and p2 = 40, so the last read keeps 8 bytes. Returns 1 at the
    ''' first failed read, leaving the buffer partly filled.
    ''' </summary>
    Public Function Read_TAG_Memory()
        Dim Ret As Integer
        Dim Resp(20) As Byte

        Form1.UID = ""

        Ret = -1

        NTAG_Address_Len = Form1.NTAG_Memory_Len

        Dim p1 As Byte = (Form1.NTAGPageLen - 1) Mod 4
        Dim p2 As Byte = (Form1.NTAGPageLen - 1 - p1)

        For Page_Index = 0 To p2 Step 4
            Form1.ReadBinaryAPDU(3) = Page_Index

            Ret = Form1.APDUCommand(Form1.ReadBinaryAPDU, 5, Resp, 20)

            If Not (Ret = &H9000) Then
                Return 1
            End If

            If Page_Index = p2 Then
                For jj = 0 To (p1 * 4) + 3
                    User_Memory_Data(Page_Index * 4 + jj) = Resp(jj)
                Next
            Else
                For jj = 0 To 15
                    User_Memory_Data(Page_Index * 4 + jj) = Resp(jj)
                Next
            End If
        Next
        ' For these products the byte at NTAG_Auth0_Address goes into NTAG_PS_Required only when
        ' it is below the page count, or below the page count plus 4 for product 2; otherwise
        ' NTAG_PS_Required keeps its previous value.
        If Form1.NTAG_Product_Name = 210 Or Form1.NTAG_Product_Name = 212 Or Form1.NTAG_Product_Name = 213 Or Form1.NTAG_Product_Name = 215 Or Form1.NTAG_Product_Name = 216 Then
            If (User_Memory_Data(NTAG_Auth0_Address) < (Form1.NTAGPageLen)) Then
                NTAG_PS_Required = User_Memory_Data(NTAG_Auth0_Address)
            End If
        ElseIf Form1.NTAG_Product_Name = 2 Then
            If (User_Memory_Data(NTAG_Auth0_Address) < (Form1.NTAGPageLen + 4)) Then
                NTAG_PS_Required = User_Memory_Data(NTAG_Auth0_Address)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Toggles auto mode. When it is running and Ex_Index is 0, this ends the connection, stops
    ''' Timer2 and restores the start icon. Otherwise it starts Timer2 and marks the loop as
    ''' running.
    ''' </summary>
    Private Sub NDEF_AutoWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDEF_AutoWrite.Click
        Form1.Result = Form1.DetectReaders_Click(Form1.DetectReaders, New System.EventArgs())

        If Test_Loop Then
            If Ex_Index = 0 Then
                Form1.TerminateCardConnection()
                Form1.CardActiveFlag = False
                Timer2.Enabled = False
                NDEF_AutoWrite.Image = My.Resources.AutoWriteWriting
                Test_Loop = False
            End If
            Exit Sub
        End If

        Timer2_Start_Index = False
        Timer2.Enabled = True
        NDEF_AutoWrite.Image = My.Resources.AutoWritePaused
        Test_Loop = True
    End Sub

    ''' <summary>
    ''' Runs one write attempt per tick after resetting the per-attempt state; Timer2_Start_Index is
    ''' true only during that call. Ticks run on the UI thread, and the message boxes inside the
    ''' write pump messages, which is why the write pauses Timer2 around each of them.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2_Start_Index = True
        Ex_Index = 0
        iLoop = 0
        EventResult_Temp = ""
        UID = ""
        L_Temp(iLoop + 1) = Form1.Text_MsgBox_Info(21)
        Status_Check_Index = 1

        NDEF_Write_Click(sender, e)
        Timer2_Start_Index = False
    End Sub

    ''' <summary>
    ''' Acts only while Timer2 runs, so in manual mode it leaves the connection alone; it is paired
    ''' with ContinuTimer2 around a dialog.
    ''' </summary>
    Public Sub StopTimer2()
        If Timer2.Enabled Then
            Form1.TerminateCardConnection()
            Form1.CardActiveFlag = False
            Timer2.Enabled = False
            Test_Loop = False
        End If
    End Sub

    ''' <summary>
    ''' Restarts polling only when it is stopped and Form1 is in auto mode, and marks the card
    ''' active again.
    ''' </summary>
    Public Sub ContinuTimer2()
        If Not Timer2.Enabled And Form1.Test_Auto_Button.Checked Then
            Form1.CardActiveFlag = True
            Timer2.Enabled = True
            Test_Loop = True
        End If
    End Sub

    ''' <summary>
    ''' Shows ErrMsgBox modally with the given image and text. The auto-write button is disabled
    ''' only if Timer2 was running, while the write button is always disabled; neither is enabled
    ''' again here.
    ''' </summary>
    Public Sub PictureChange(ByVal MyPicture As System.Drawing.Image, ByVal MyString As String)
        ErrMsgBox.ResultPicture.Image = MyPicture
        ErrMsgBox.ErrMsgText.Text = MyString
        If Timer2.Enabled Then
            Timer2.Enabled = False
            NDEF_AutoWrite.Enabled = False
        End If

        NDEF_Write.Enabled = False
        ErrMsgBox.ShowDialog()
    End Sub

End Class
