<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Readers_Label = New System.Windows.Forms.Label()
        Me.ReadersTable = New System.Windows.Forms.ComboBox()
        Me.DetectReaders = New System.Windows.Forms.Button()
        Me.Connect_Button = New System.Windows.Forms.Button()
        Me.Disconnect_Button = New System.Windows.Forms.Button()
        Me.Read_All_Data = New System.Windows.Forms.Button()
        Me.RequiredNTAG_Type_Label = New System.Windows.Forms.Label()
        Me.RequiredNTAG_Type = New System.Windows.Forms.ComboBox()
        Me.Test_Manual_Button = New System.Windows.Forms.RadioButton()
        Me.Test_Auto_Button = New System.Windows.Forms.RadioButton()
        Me.Start_MAC_Label = New System.Windows.Forms.Label()
        Me.Start_MAC = New System.Windows.Forms.TextBox()
        Me.MAC_Count_Label = New System.Windows.Forms.Label()
        Me.MAC_Count = New System.Windows.Forms.TextBox()
        Me.Run_NTAG = New System.Windows.Forms.Button()
        Me.Action_Recording = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Readers_Label
        '
        Me.Readers_Label.AutoSize = True
        Me.Readers_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Readers_Label.Location = New System.Drawing.Point(12, 15)
        Me.Readers_Label.Name = "Readers_Label"
        Me.Readers_Label.Size = New System.Drawing.Size(60, 21)
        Me.Readers_Label.TabIndex = 0
        Me.Readers_Label.Text = "Reader"
        '
        'ReadersTable
        '
        Me.ReadersTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReadersTable.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.ReadersTable.FormattingEnabled = True
        Me.ReadersTable.Location = New System.Drawing.Point(100, 12)
        Me.ReadersTable.Name = "ReadersTable"
        Me.ReadersTable.Size = New System.Drawing.Size(300, 29)
        Me.ReadersTable.TabIndex = 1
        '
        'DetectReaders
        '
        Me.DetectReaders.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.DetectReaders.Location = New System.Drawing.Point(410, 10)
        Me.DetectReaders.Name = "DetectReaders"
        Me.DetectReaders.Size = New System.Drawing.Size(130, 32)
        Me.DetectReaders.TabIndex = 2
        Me.DetectReaders.Text = "Detect Readers"
        Me.DetectReaders.UseVisualStyleBackColor = True
        '
        'Connect_Button
        '
        Me.Connect_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Connect_Button.Location = New System.Drawing.Point(100, 50)
        Me.Connect_Button.Name = "Connect_Button"
        Me.Connect_Button.Size = New System.Drawing.Size(130, 32)
        Me.Connect_Button.TabIndex = 3
        Me.Connect_Button.Text = "Connect"
        Me.Connect_Button.UseVisualStyleBackColor = True
        '
        'Disconnect_Button
        '
        Me.Disconnect_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Disconnect_Button.Location = New System.Drawing.Point(240, 50)
        Me.Disconnect_Button.Name = "Disconnect_Button"
        Me.Disconnect_Button.Size = New System.Drawing.Size(130, 32)
        Me.Disconnect_Button.TabIndex = 4
        Me.Disconnect_Button.Text = "Disconnect"
        Me.Disconnect_Button.UseVisualStyleBackColor = True
        '
        'Read_All_Data
        '
        Me.Read_All_Data.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Read_All_Data.Location = New System.Drawing.Point(410, 50)
        Me.Read_All_Data.Name = "Read_All_Data"
        Me.Read_All_Data.Size = New System.Drawing.Size(130, 32)
        Me.Read_All_Data.TabIndex = 5
        Me.Read_All_Data.Text = "Read All Data"
        Me.Read_All_Data.UseVisualStyleBackColor = True
        '
        'RequiredNTAG_Type_Label
        '
        Me.RequiredNTAG_Type_Label.AutoSize = True
        Me.RequiredNTAG_Type_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.RequiredNTAG_Type_Label.Location = New System.Drawing.Point(12, 98)
        Me.RequiredNTAG_Type_Label.Name = "RequiredNTAG_Type_Label"
        Me.RequiredNTAG_Type_Label.Size = New System.Drawing.Size(80, 21)
        Me.RequiredNTAG_Type_Label.TabIndex = 6
        Me.RequiredNTAG_Type_Label.Text = "Tag type"
        '
        'RequiredNTAG_Type
        '
        Me.RequiredNTAG_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RequiredNTAG_Type.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.RequiredNTAG_Type.FormattingEnabled = True
        Me.RequiredNTAG_Type.Items.AddRange(New Object() {"NTAG210", "NTAG212", "NTAG213", "NTAG215", "NTAG216"})
        Me.RequiredNTAG_Type.Location = New System.Drawing.Point(100, 95)
        Me.RequiredNTAG_Type.Name = "RequiredNTAG_Type"
        Me.RequiredNTAG_Type.Size = New System.Drawing.Size(130, 29)
        Me.RequiredNTAG_Type.TabIndex = 7
        '
        'Test_Manual_Button
        '
        Me.Test_Manual_Button.AutoSize = True
        Me.Test_Manual_Button.Checked = True
        Me.Test_Manual_Button.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Test_Manual_Button.Location = New System.Drawing.Point(260, 96)
        Me.Test_Manual_Button.Name = "Test_Manual_Button"
        Me.Test_Manual_Button.Size = New System.Drawing.Size(80, 25)
        Me.Test_Manual_Button.TabIndex = 8
        Me.Test_Manual_Button.TabStop = True
        Me.Test_Manual_Button.Text = "Manual"
        Me.Test_Manual_Button.UseVisualStyleBackColor = True
        '
        'Test_Auto_Button
        '
        Me.Test_Auto_Button.AutoSize = True
        Me.Test_Auto_Button.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Test_Auto_Button.Location = New System.Drawing.Point(360, 96)
        Me.Test_Auto_Button.Name = "Test_Auto_Button"
        Me.Test_Auto_Button.Size = New System.Drawing.Size(60, 25)
        Me.Test_Auto_Button.TabIndex = 9
        Me.Test_Auto_Button.Text = "Auto"
        Me.Test_Auto_Button.UseVisualStyleBackColor = True
        '
        'Start_MAC_Label
        '
        Me.Start_MAC_Label.AutoSize = True
        Me.Start_MAC_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Start_MAC_Label.Location = New System.Drawing.Point(12, 141)
        Me.Start_MAC_Label.Name = "Start_MAC_Label"
        Me.Start_MAC_Label.Size = New System.Drawing.Size(80, 21)
        Me.Start_MAC_Label.TabIndex = 10
        Me.Start_MAC_Label.Text = "Start MAC"
        '
        'Start_MAC
        '
        Me.Start_MAC.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Start_MAC.Location = New System.Drawing.Point(100, 138)
        Me.Start_MAC.MaxLength = 12
        Me.Start_MAC.Name = "Start_MAC"
        Me.Start_MAC.Size = New System.Drawing.Size(130, 28)
        Me.Start_MAC.TabIndex = 11
        '
        'MAC_Count_Label
        '
        Me.MAC_Count_Label.AutoSize = True
        Me.MAC_Count_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Count_Label.Location = New System.Drawing.Point(260, 141)
        Me.MAC_Count_Label.Name = "MAC_Count_Label"
        Me.MAC_Count_Label.Size = New System.Drawing.Size(50, 21)
        Me.MAC_Count_Label.TabIndex = 12
        Me.MAC_Count_Label.Text = "Count"
        '
        'MAC_Count
        '
        Me.MAC_Count.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Count.Location = New System.Drawing.Point(320, 138)
        Me.MAC_Count.Name = "MAC_Count"
        Me.MAC_Count.Size = New System.Drawing.Size(80, 28)
        Me.MAC_Count.TabIndex = 13
        '
        'Run_NTAG
        '
        Me.Run_NTAG.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Run_NTAG.Location = New System.Drawing.Point(410, 136)
        Me.Run_NTAG.Name = "Run_NTAG"
        Me.Run_NTAG.Size = New System.Drawing.Size(130, 32)
        Me.Run_NTAG.TabIndex = 14
        Me.Run_NTAG.Text = "BT NFC Writer"
        Me.Run_NTAG.UseVisualStyleBackColor = True
        '
        'Action_Recording
        '
        Me.Action_Recording.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.Action_Recording.Location = New System.Drawing.Point(12, 182)
        Me.Action_Recording.Multiline = True
        Me.Action_Recording.Name = "Action_Recording"
        Me.Action_Recording.ReadOnly = True
        Me.Action_Recording.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Action_Recording.Size = New System.Drawing.Size(528, 260)
        Me.Action_Recording.TabIndex = 15
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 454)
        Me.Controls.Add(Me.Readers_Label)
        Me.Controls.Add(Me.ReadersTable)
        Me.Controls.Add(Me.DetectReaders)
        Me.Controls.Add(Me.Connect_Button)
        Me.Controls.Add(Me.Disconnect_Button)
        Me.Controls.Add(Me.Read_All_Data)
        Me.Controls.Add(Me.RequiredNTAG_Type_Label)
        Me.Controls.Add(Me.RequiredNTAG_Type)
        Me.Controls.Add(Me.Test_Manual_Button)
        Me.Controls.Add(Me.Test_Auto_Button)
        Me.Controls.Add(Me.Start_MAC_Label)
        Me.Controls.Add(Me.Start_MAC)
        Me.Controls.Add(Me.MAC_Count_Label)
        Me.Controls.Add(Me.MAC_Count)
        Me.Controls.Add(Me.Run_NTAG)
        Me.Controls.Add(Me.Action_Recording)
        Me.Name = "Form1"
        Me.Text = "BT NFC Writer - Readers and Tags"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Readers_Label As System.Windows.Forms.Label
    Friend WithEvents ReadersTable As System.Windows.Forms.ComboBox
    Friend WithEvents DetectReaders As System.Windows.Forms.Button
    Friend WithEvents Connect_Button As System.Windows.Forms.Button
    Friend WithEvents Disconnect_Button As System.Windows.Forms.Button
    Friend WithEvents Read_All_Data As System.Windows.Forms.Button
    Friend WithEvents RequiredNTAG_Type_Label As System.Windows.Forms.Label
    Friend WithEvents RequiredNTAG_Type As System.Windows.Forms.ComboBox
    Friend WithEvents Test_Manual_Button As System.Windows.Forms.RadioButton
    Friend WithEvents Test_Auto_Button As System.Windows.Forms.RadioButton
    Friend WithEvents Start_MAC_Label As System.Windows.Forms.Label
    Friend WithEvents Start_MAC As System.Windows.Forms.TextBox
    Friend WithEvents MAC_Count_Label As System.Windows.Forms.Label
    Friend WithEvents MAC_Count As System.Windows.Forms.TextBox
    Friend WithEvents Run_NTAG As System.Windows.Forms.Button
    Friend WithEvents Action_Recording As System.Windows.Forms.TextBox
End Class
