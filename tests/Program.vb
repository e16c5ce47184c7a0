Imports NFC_Master_BT_NFC_Writer
Imports NFC_Master_BT_NFC_Writer.My

''' <summary>
''' Starts the program anew for each test on the stand-in reader, with a tag file in a temporary
''' folder, and answers the dialogs it opens.
''' </summary>
Module Program

    Public Tag As String
    ''' <summary>
    ''' The result log file beside the program.
    ''' </summary>
    Public ReadOnly ResultLog As String = Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), "BT_NFC_Write_Result.txt")

    ReadOnly Property Main As Form1
        Get
            Return MyProject.Forms.Form1
        End Get
    End Property

    ReadOnly Property Writer As NTAGWriteForm
        Get
            Return MyProject.Forms.NTAGWriteForm
        End Get
    End Property

    ''' <summary>
    ''' A new main window, as at the program's start, with a blank tag of Size bytes whose UID is
    ''' 04 11 22 / 33 44 55 66.
    ''' </summary>
    Sub Start(ByVal Size As Integer)
        MyProject.Forms.NTAGWriteForm = Nothing
        MyProject.Forms.ErrMsgBox = Nothing
        MyProject.Forms.ReadAllData = Nothing
        MyProject.Forms.Form1 = Nothing
        Tag = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".bin")
        Dim Memory(Size - 1) As Byte
        Array.Copy(New Byte() {&H4, &H11, &H22, &H0, &H33, &H44, &H55, &H66}, Memory, Math.Min(8, Size))
        File.WriteAllBytes(Tag, Memory)
        Environment.SetEnvironmentVariable("WINSCARD_STUB_TAG", Tag)
        Main.Show()
    End Sub

    ''' <summary>
    ''' Opens the writer from the main window with a start MAC and a count.
    ''' </summary>
    Sub OpenWriter(ByVal MAC As String, ByVal Count As String)
        Main.Start_MAC.Text = MAC
        Main.MAC_Count.Text = Count
        Main.Run_NTAG.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs Action and closes each dialog it opens, the result dialog with its own Close button,
    ''' after running Shown, when given, while the dialog is still open. Returns the dialogs' texts.
    ''' </summary>
    Function Answering(ByVal Action As Action, Optional ByVal Shown As Action = Nothing) As String
        Dim Seen As String = ""
        Dim Closer As New Timer With {.Interval = 200}
        AddHandler Closer.Tick, Sub()
                                    For Each Dialog As Form In Application.OpenForms
                                        If Not Dialog.Modal Then Continue For
                                        If Shown IsNot Nothing Then Shown()
                                        If TypeOf Dialog Is ErrMsgBox Then
                                            Seen += CType(Dialog, ErrMsgBox).ErrMsgText.Text & vbLf
                                            CType(Dialog, ErrMsgBox).Close_Button.PerformClick()
                                        Else
                                            ' Mono's message box draws its text itself and keeps it in this field.
                                            Seen += Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dialog) & vbLf
                                            Dialog.Close()
                                        End If
                                        Exit For
                                    Next
                                End Sub
        Closer.Start()
        Try
            Action()
        Finally
            Closer.Dispose()
        End Try
        Return Seen
    End Function

    ''' <summary>
    ''' Lets the forms' timers run for the given time.
    ''' </summary>
    Sub Wait(ByVal Milliseconds As Integer)
        Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
        While Date.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Declare Function dup Lib "libc" (ByVal Fd As Integer) As Integer
    Declare Function dup2 Lib "libc" (ByVal Fd As Integer, ByVal Fd2 As Integer) As Integer
    Declare Function creat Lib "libc" (ByVal Name As String, ByVal Mode As Integer) As Integer
    Declare Function close Lib "libc" (ByVal Fd As Integer) As Integer

    ''' <summary>
    ''' Runs Action and returns what the stand-in reader printed meanwhile.
    ''' </summary>
    Function Signals(ByVal Action As Action) As String
        Dim Log = Path.GetTempFileName()
        Dim Saved = dup(2)
        Dim Fd = creat(Log, &H1A4)
        dup2(Fd, 2)
        close(Fd)
        Try
            Action()
        Finally
            dup2(Saved, 2)
            close(Saved)
        End Try
        Return File.ReadAllText(Log)
    End Function

    Function Page(ByVal Number As Integer) As String
        Return BitConverter.ToString(File.ReadAllBytes(Tag), Number * 4, 4)
    End Function

End Module
