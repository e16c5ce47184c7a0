Imports NFC_Master_BT_NFC_Writer

''' <summary>
''' The checks that the writing jobs rest on.
''' </summary>
Public Class CheckTests

    ''' <summary>
    ''' Start(540) gives an NTAG215, while the required type stays at index 2 (NTAG213) as
    ''' Form1_Load set it, so the write is refused with a message naming both.
    ''' </summary>
    <Fact>
    Public Sub Write_RefusesATagOfAnotherProductThanTheRequiredOne()
        Start(540)
        OpenWriter("0011223344FF", "3")
        Dim Seen = Answering(Sub() Writer.NDEF_Write.PerformClick())
        Assert.Equal(Main.Text_MsgBox_Info(15) & "215" & Main.Text_MsgBox_Info(16) & "213).", Seen.Trim())
        ' In auto mode the timer is held while the message is shown, and runs again after.
        Dim Held As New List(Of Boolean)
        ' Held gets Timer2.Enabled each time the closer finds a dialog, so {False} means exactly
        ' one dialog, shown while the timer was off.
        Main.Test_Auto_Button.Checked = True
        Answering(Sub()
                      Writer.NDEF_AutoWrite.PerformClick()
                      Wait(3500)
                  End Sub, Sub() Held.Add(Writer.Timer2.Enabled))
        Assert.Equal({False}, Held.ToArray())
        Assert.True(Writer.Timer2.Enabled)
        Writer.NDEF_AutoWrite.PerformClick()
        ' The first eight bytes are the UID that Start wrote; zeros everywhere after them mean no
        ' page was written.
        Assert.All(File.ReadAllBytes(Tag).Skip(8), Sub(B) Assert.Equal(0, B))
    End Sub

    <Fact>
    Public Sub ManualWrite_OnThisReaderRefusesAnNTAG215()
        Start(540)
        ' Even with NTAG215 both required and placed, manual mode on this reader refuses the tag.
        Main.RequiredNTAG_Type.SelectedIndex = 3
        OpenWriter("0011223344FF", "3")
        Dim Seen = Answering(Sub() Writer.NDEF_Write.PerformClick())
        Assert.Equal(Main.Text_MsgBox_Info(17), Seen.Trim())
        Assert.All(File.ReadAllBytes(Tag).Skip(8), Sub(B) Assert.Equal(0, B))
    End Sub

    <Fact>
    Public Sub Write_LeavesTheTagUntouchedWhenTheMessageIsTooLarge()
        Start(180)
        ' The 180-byte tag is an NTAG213 with 144 user bytes. A 70-letter name makes the message
        ' 145 bytes, so it is stopped before any page is written and the counter stays at 3.
        OpenWriter("0011223344FF", "3")
        Writer.BT_DeviceName.Text = New String("N"c, 70)
        Writer.NDEF_Write.PerformClick()
        Assert.Equal(Main.Text_Result_Info(28) & "144" & Main.Text_Result_Info(29) & "145" & Main.Text_Result_Info(30), Writer.EventResult.Text)
        Assert.All(File.ReadAllBytes(Tag).Skip(8), Sub(B) Assert.Equal(0, B))
        Assert.Equal("3", Writer.MAC_Counter.Text)
    End Sub

    <Fact>
    Public Sub RunNTAG_RefusesAStartMACThatIsNot12HexDigits()
        Start(180)
        For Each MAC In {"0011223344G5", "0011223344F"}
            Dim Seen = Answering(Sub() OpenWriter(MAC, "3"))
            Assert.Equal(Main.Text_MsgBox_Info(0), Seen.Trim())
        Next
        ' Run_NTAG stays enabled because Run_NTAG_Click disables it only after both checks pass.
        Assert.True(Main.Run_NTAG.Enabled)
        Assert.False(Writer.Visible)
    End Sub
End Class
