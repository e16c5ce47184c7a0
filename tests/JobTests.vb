Imports System.Text
Imports NFC_Master_BT_NFC_Writer
Imports NFC_Master_BT_NFC_Writer.My

''' <summary>
''' One test a job of the program, each from a new start on the stand-in reader.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' The record for MAC 00:11:22:33:44:FF, the name "Headset" and the default class, from page 4.
    ''' </summary>
    Shared ReadOnly Record As Byte() = New Byte() {&H3, &H4F, &HDA, &H20, &H2A, &H1}.
        Concat(Encoding.ASCII.GetBytes("application/vnd.bluetooth.ep.oob0")).
        Concat(New Byte() {&H2A, &H0, &HFF, &H44, &H33, &H22, &H11, &H0, &H8, &H9}).
        Concat(Encoding.ASCII.GetBytes("Headset")).
        Concat(New Byte() {&H4, &HD, &H4, &H4, &H24, &H13, &H3, &H1, &H11, &H8, &H11, &HB, &H11, &HD, &H11,
                           &HE, &H11, &HF, &H11, &H12, &H11, &H1E, &H11, &H24, &H11, &HFE}).ToArray()

    Shared Sub AssertRecordWritten()
        ' Skip(16) starts at page 4, where the record goes. Page &H29 is the CFG0 page that
        ' Set_NTAG gives an NTAG213, so its last byte is the AUTH0 byte, 41 × 4 + 3 = 167.
        Assert.Equal(Record, File.ReadAllBytes(Tag).Skip(16).Take(Record.Length).ToArray())
        Assert.Equal("04-00-00-FF", Page(&H29))
    End Sub

    <Fact>
    Public Sub Start_OpensTheMainWindowAndKeepsRunning()
        Start(180)
        Dim Exe = Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "NFCMasterBTNFCWriter.exe")
        ' Runs the built program as its own process. WaitForExit returning False after 5 s shows
        ' it is still running, and Kill then ends it.
        Using Program = Diagnostics.Process.Start("mono", """" & Exe & """")
            Assert.False(Program.WaitForExit(5000))
            Program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub DetectReaders_ListsTheStandInReaderOnlyWhenOneIsAttached()
        Start(180)
        Assert.Equal(New Object() {"Stand-in NFC Reader 0"}, Main.ReadersTable.Items.Cast(Of Object).ToArray())
        ' Without the tag variable the listing fails. The list is left empty because
        ' DetectReaders_Click clears it before listing.
        Environment.SetEnvironmentVariable("WINSCARD_STUB_TAG", Nothing)
        Assert.NotEqual(0, Main.DetectReaders_Click(Main.DetectReaders, EventArgs.Empty))
        Assert.Equal(0, Main.ReadersTable.Items.Count)
    End Sub

    ''' <summary>
    ''' Each size is four bytes a page times the page count that Set_NTAG gives the product, e.g.
    ''' 540 = 135 × 4 for the NTAG215.
    ''' </summary>
    <Theory>
    <InlineData(180, 213, 45, 144)>
    <InlineData(540, 215, 135, 504)>
    <InlineData(924, 216, 231, 888)>
    Public Sub Connect_IdentifiesTheNTAG(ByVal Size As Integer, ByVal Product As Integer, ByVal Pages As Integer, ByVal UserBytes As Integer)
        Start(Size)
        Main.Connect_Button.PerformClick()
        Assert.Equal({Product, Pages, UserBytes}, {Main.NTAG_Product_Name, Main.NTAGPageLen, Main.NTAG_User_Memory_Len})
        ' Start's tag file begins 04 11 22 00 33 44 55 66; the logged UID is those seven bytes
        ' without byte 3.
        Assert.Contains("04112233445566", Main.Action_Recording.Text)
        Assert.Contains("NTAG" & Product, Main.Action_Recording.Text)
        Main.Disconnect_Button.PerformClick()
    End Sub

    <Fact>
    Public Sub Connect_TellsNoTagAndATagThatIsNoNTAG()
        ' 100 bytes matches no product, so the call returns 6. With Nothing as sender, the log is
        ' not copied to Action_Recording.
        Start(100)
        Assert.Equal(6, Main.Connect_Button_Click(Nothing, EventArgs.Empty))
        Main.Disconnect_Button.PerformClick()
        ' With the tag file gone there is no tag. Pressing the button logs message 8, because auto
        ' mode is off, and the call returns 2.
        File.Delete(Tag)
        Main.Connect_Button.PerformClick()
        Assert.Contains(Main.Text_MsgBox_Info(8), Main.Action_Recording.Text)
        Assert.Equal(2, Main.Connect_Button_Click(Nothing, EventArgs.Empty))
    End Sub

    <Fact>
    Public Sub RunNTAG_OpensTheWriterAndItsCloseEnablesRunAgain()
        Start(180)
        ' The lower-case start MAC is accepted and split into six pairs, which the writer shows in
        ' upper case. The count fills both the total and the counter.
        OpenWriter("0011223344ff", "3")
        Assert.True(Writer.Visible)
        Assert.Equal("00 11 22 33 44 FF 3 3", String.Join(" ", Writer.BT_MAC0.Text, Writer.BT_MAC1.Text, Writer.BT_MAC2.Text,
            Writer.BT_MAC3.Text, Writer.BT_MAC4.Text, Writer.BT_MAC5.Text, Writer.MAC_Total_Number.Text, Writer.MAC_Counter.Text))
        ' Run_NTAG stays off while the writer is open, and the writer's Close button enables it
        ' again.
        Assert.False(Main.Run_NTAG.Enabled)
        Writer.Close_Button.PerformClick()
        Assert.True(Main.Run_NTAG.Enabled)
    End Sub

    <Fact>
    Public Sub NDEFWrite_WritesTheBluetoothRecordAndAdvancesTheMAC()
        Start(180)
        OpenWriter("0011223344FF", "3")
        Writer.BT_DeviceName.Text = "Headset"
        Dim LogLength = If(File.Exists(ResultLog), New FileInfo(ResultLog).Length, 0)
        ' After one write, FF plus one carries, so the next MAC is 00:11:22:33:45:00. The counter
        ' drops from 3 to 2 and one tag counts as tested.
        Writer.NDEF_Write.PerformClick()
        AssertRecordWritten()
        Assert.Equal("00:11:22:33:45:00", String.Join(":", Writer.BT_MAC0.Text, Writer.BT_MAC1.Text, Writer.BT_MAC2.Text,
            Writer.BT_MAC3.Text, Writer.BT_MAC4.Text, Writer.BT_MAC5.Text))
        Assert.Equal({"2", "1", "0"}, {Writer.MAC_Counter.Text, Writer.MAC_Tested_Number.Text, Writer.MAC_Failed.Text})
        Assert.Contains(Main.Text_Result_Info(24) & "00  11  22  33  44  FF", Main.Action_Recording.Text)
        Assert.True(New FileInfo(ResultLog).Length > LogLength)
    End Sub

    <Fact>
    Public Sub NDEFAutoWrite_WritesEachPlacedTagAndPollsSilentlyWithout()
        Start(180)
        Main.Test_Auto_Button.Checked = True
        OpenWriter("0011223344FF", "5")
        Writer.BT_DeviceName.Text = "Headset"
        ' With no tag file the timer polls for 3.5 s; the counter stays at 5 and nothing is shown.
        ' A blank 180-byte tag placed then is written within 3 s.
        File.Delete(Tag)
        Dim Seen = Answering(Sub()
                                 Writer.NDEF_AutoWrite.PerformClick()
                                 Wait(3500)
                                 Assert.Equal("5", Writer.MAC_Counter.Text)
                                 File.WriteAllBytes(Tag, New Byte(179) {})
                                 Wait(3000)
                             End Sub)
        Assert.Equal("", Seen)
        AssertRecordWritten()
        ' MAC_Counter.Text is a String; VB converts it to a number for the comparison with 5.
        Assert.True(Writer.MAC_Counter.Text < 5)
        ' A page that the tag refuses (locked in page 2): the timer is held while the failure is
        ' shown, and runs again after.
        Dim Held As New List(Of Boolean)
        Dim Memory = File.ReadAllBytes(Tag)
        ' Byte 11 is the last byte of page 2. Setting it to 4 makes writing a page fail, which
        ' shows message 23 and counts one failure.
        Memory(11) = &H4
        File.WriteAllBytes(Tag, Memory)
        Seen = Answering(Sub() Wait(3500), Sub() Held.Add(Writer.Timer2.Enabled))
        Assert.Equal(Main.Text_Result_Info(23) & vbLf, Seen)
        Assert.Equal({False}, Held.ToArray())
        Assert.Equal("1", Writer.MAC_Failed.Text)
        Assert.True(Writer.Timer2.Enabled)
        ' A second click on Auto Write stops its timer.
        Writer.NDEF_AutoWrite.PerformClick()
        Assert.False(Writer.Timer2.Enabled)
    End Sub

    <Fact>
    Public Sub Quota_RefusesTheSixthWriteAcrossReopeningTheWriter()
        Start(180)
        ' The quota is TestLimited, 5. Four writes use the MACs ending FF, 00, 01 and 02, and
        ' closing the writer hands back what is left. After reopening at …03 one more write works,
        ' and the sixth is refused, leaving the tag unchanged and the counter at 9.
        OpenWriter("0011223344FF", "10")
        Writer.BT_DeviceName.Text = "Headset"
        For I = 1 To 4
            Writer.NDEF_Write.PerformClick()
        Next
        Writer.Close_Button.PerformClick()
        OpenWriter("001122334503", "10")
        Writer.NDEF_Write.PerformClick()
        Dim Before = File.ReadAllBytes(Tag)
        Dim Seen = Answering(Sub() Writer.NDEF_Write.PerformClick())
        Assert.Equal(Main.Text_MsgBox_Info(5) & vbLf, Seen)
        Assert.Equal(Before, File.ReadAllBytes(Tag))
        Assert.Equal("9", Writer.MAC_Counter.Text)
    End Sub

    <Fact>
    Public Sub EndOfPool_ShowsTheAllWrittenDialogWhoseCloseEndsTheConnection()
        Start(180)
        ' With a pool of one, the click shows the all-written message, leaves NDEF_Write disabled
        ' and no card connection open, and ends the result log with that message.
        OpenWriter("0011223344FF", "1")
        Dim Seen = Answering(Sub() Writer.NDEF_Write.PerformClick())
        Assert.Equal(Main.Text_MsgBox_Info(19) & vbLf, Seen)
        Assert.False(Writer.NDEF_Write.Enabled)
        Assert.False(Main.TerminateCardConnection())
        Assert.EndsWith(Main.Text_MsgBox_Info(19) & vbCrLf, File.ReadAllText(ResultLog))
    End Sub

    <Fact>
    Public Sub ReadAllData_ShowsEveryPageInHexAndASCII()
        Start(180)
        ' Keeps pages 0 to 3, puts "NFC!" in page 4 and fills to 180 bytes (16 + 4 + 160), the 45
        ' pages of an NTAG213.
        File.WriteAllBytes(Tag, File.ReadAllBytes(Tag).Take(16).Concat(Encoding.ASCII.GetBytes("NFC!")).Concat(New Byte(159) {}).ToArray())
        Main.Read_All_Data.PerformClick()
        Dim Hex = MyProject.Forms.ReadAllData.DisplayAllData.Lines
        Assert.Equal("00:  04 11 22 00 ", Hex(0))
        Assert.Equal("04:  4E 46 43 21 ", Hex(4))
        Assert.Equal("2C:  00 00 00 00 ", Hex(44))
        ' The ASCII view prints bytes from 20h to 7Eh as they are and shows any other byte as a
        ' dot.
        Assert.Equal("04:  NFC!", MyProject.Forms.ReadAllData.DisplayAllASCIIData.Lines(4))
    End Sub

    <Fact>
    Public Sub Signals_RedOnFailureYellowOnMismatchGreenOnSuccess()
        Start(540)
        OpenWriter("0011223344FF", "3")
        Dim Tag215 = File.ReadAllBytes(Tag)
        File.Delete(Tag)
        Assert.Equal("winscard stub: LED red, beep", Signals(Sub() Answering(Sub() Writer.NDEF_Write.PerformClick())).Trim())
        File.WriteAllBytes(Tag, Tag215)
        Assert.Equal("winscard stub: LED yellow, beep", Signals(Sub() Answering(Sub() Writer.NDEF_Write.PerformClick())).Trim())
        ' With NTAG215 required and auto mode on, the same tag is written and the output ends in
        ' green; no dialog is answered here.
        Main.RequiredNTAG_Type.SelectedIndex = 3
        Main.Test_Auto_Button.Checked = True
        Assert.EndsWith("winscard stub: LED green, beep", Signals(Sub() Writer.NDEF_Write.PerformClick()).Trim())
    End Sub

    <Fact>
    Public Sub Conversions_GiveTheDocumentedResultsAndErrors()
        Dim Data(20) As Byte
        Assert.Equal(0, Writer.ConvertToASCII("ab", Data))
        ' ConvertToASCII("ab") sets the length byte to 7, counting D1 through 62. These are the
        ' NDEF header D1, type length 1, payload length 3, type 'U' (55h), prefix 00 and "ab",
        ' followed by FE. Empty text returns 3.
        Assert.Equal({7, &HD1, 1, 3, &H55, 0, &H61, &H62, &HFE}, Data.Take(9).Select(Function(B) CInt(B)))
        Assert.Equal(3, Writer.ConvertToASCII("", Data))
        Assert.Equal(0, Writer.ConvertToHex("0a 1B", Data))
        Assert.Equal({2, &HA, &H1B}, Data.Take(3).Select(Function(B) CInt(B)))
        ' ConvertToHex puts the byte count first. It returns 3, 1 and 2 for empty text, "0G" and
        ' the three-digit "0A1".
        Assert.Equal({3, 1, 2}, {Writer.ConvertToHex("", Data), Writer.ConvertToHex("0G", Data), Writer.ConvertToHex("0A1", Data)})
        Assert.Equal({0, 1, 1}, {Writer.Check_String_Number("x0a1B", 2, 4), Writer.Check_String_Number("0a1", 1, 4), Writer.Check_String_Number("0a1x", 1, 2)})
    End Sub
End Class
