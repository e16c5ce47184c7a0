''' <summary>
''' Error dialog whose close button ends the card connection through Form1, passes the displayed
''' error text plus a line break to Form1.SaveFile_Result, then closes itself.
''' </summary>
Public Class ErrMsgBox

    Private Sub ErrMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Close_Button_Click(sender As Object, e As EventArgs) Handles Close_Button.Click
        NFC_Master_BT_NFC_Writer.Form1.TerminateCardConnection()   'Terminates connection with the Card
        NFC_Master_BT_NFC_Writer.Form1.SaveFile_Result(ErrMsgText.Text + vbCrLf)
        Me.Close()
    End Sub

End Class
