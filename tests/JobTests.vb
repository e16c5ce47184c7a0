Imports NFC_Master_BT_NFC_Writer

Public Class JobTests

    <Fact>
    Public Sub DetectReaders_ListsTheStandInReaderOnlyWhenOneIsAttached()
        Start(180)
        Assert.Equal(New Object() {"Stand-in NFC Reader 0"}, Main.ReadersTable.Items.Cast(Of Object).ToArray())
        Environment.SetEnvironmentVariable("WINSCARD_STUB_TAG", Nothing)
        Assert.NotEqual(0, Main.DetectReaders_Click(Main.DetectReaders, EventArgs.Empty))
        Assert.Equal(0, Main.ReadersTable.Items.Count)
    End Sub

    <Fact>
    Public Sub RunNTAG_RefusesAStartMACThatIsNot12HexDigits()
        Start(180)
        Dim Seen = Answering(Sub() OpenWriter("0011223344G5", "3"))
        Assert.Contains(Main.Text_MsgBox_Info(0), Seen)
        Assert.True(Main.Run_NTAG.Enabled)
    End Sub
End Class
