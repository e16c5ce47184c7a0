<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NTAGWriteForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NTAGWriteForm))
        Me.NDEF_Write = New System.Windows.Forms.Button()
        Me.NTAG_Panel = New System.Windows.Forms.Panel()
        Me.NDEF_AutoWrite = New System.Windows.Forms.Button()
        Me.MAC_Total_Number = New System.Windows.Forms.TextBox()
        Me.MAC_Total_Number_Label = New System.Windows.Forms.Label()
        Me.MAC_Failed = New System.Windows.Forms.TextBox()
        Me.Failed_Number_Label = New System.Windows.Forms.Label()
        Me.MAC_Tested_Number = New System.Windows.Forms.TextBox()
        Me.Tested_Number = New System.Windows.Forms.Label()
        Me.MAC_Counter = New System.Windows.Forms.TextBox()
        Me.Havent_Test_MAC = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Lang_Code = New System.Windows.Forms.ComboBox()
        Me.Bluetooth_Panel = New System.Windows.Forms.Panel()
        Me.Dev_Class_label = New System.Windows.Forms.Label()
        Me.BT_Device_Class = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.BT_MAC5 = New System.Windows.Forms.TextBox()
        Me.BT_MAC4 = New System.Windows.Forms.TextBox()
        Me.BT_MAC3 = New System.Windows.Forms.TextBox()
        Me.BT_MAC2 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.BT_MAC1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.BT_MAC0 = New System.Windows.Forms.TextBox()
        Me.BT_MAC_Addr = New System.Windows.Forms.Label()
        Me.BT_DeviceName = New System.Windows.Forms.TextBox()
        Me.Device_Name_Label = New System.Windows.Forms.Label()
        Me.Close_Button = New System.Windows.Forms.Button()
        Me.EventResult = New System.Windows.Forms.Label()
        Me.Tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.NTAG_Panel.SuspendLayout()
        Me.Bluetooth_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'NDEF_Write
        '
        Me.NDEF_Write.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NDEF_Write.Image = CType(resources.GetObject("NDEF_Write.Image"), System.Drawing.Image)
        Me.NDEF_Write.Location = New System.Drawing.Point(7, 249)
        Me.NDEF_Write.Name = "NDEF_Write"
        Me.NDEF_Write.Size = New System.Drawing.Size(90, 40)
        Me.NDEF_Write.TabIndex = 96
        Me.Tip.SetToolTip(Me.NDEF_Write, "Manually write NDEF data to the tag ")
        Me.NDEF_Write.UseVisualStyleBackColor = True
        '
        'NTAG_Panel
        '
        Me.NTAG_Panel.BackColor = System.Drawing.SystemColors.Control
        Me.NTAG_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NTAG_Panel.Controls.Add(Me.NDEF_AutoWrite)
        Me.NTAG_Panel.Controls.Add(Me.MAC_Total_Number)
        Me.NTAG_Panel.Controls.Add(Me.MAC_Total_Number_Label)
        Me.NTAG_Panel.Controls.Add(Me.MAC_Failed)
        Me.NTAG_Panel.Controls.Add(Me.Failed_Number_Label)
        Me.NTAG_Panel.Controls.Add(Me.MAC_Tested_Number)
        Me.NTAG_Panel.Controls.Add(Me.Tested_Number)
        Me.NTAG_Panel.Controls.Add(Me.MAC_Counter)
        Me.NTAG_Panel.Controls.Add(Me.Havent_Test_MAC)
        Me.NTAG_Panel.Controls.Add(Me.Label1)
        Me.NTAG_Panel.Controls.Add(Me.Lang_Code)
        Me.NTAG_Panel.Controls.Add(Me.Bluetooth_Panel)
        Me.NTAG_Panel.Controls.Add(Me.Close_Button)
        Me.NTAG_Panel.Controls.Add(Me.EventResult)
        Me.NTAG_Panel.Controls.Add(Me.NDEF_Write)
        Me.NTAG_Panel.Location = New System.Drawing.Point(12, 12)
        Me.NTAG_Panel.Name = "NTAG_Panel"
        Me.NTAG_Panel.Size = New System.Drawing.Size(685, 400)
        Me.NTAG_Panel.TabIndex = 97
        '
        'NDEF_AutoWrite
        '
        Me.NDEF_AutoWrite.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NDEF_AutoWrite.Image = My.Resources.AutoWriteWriting
        Me.NDEF_AutoWrite.Location = New System.Drawing.Point(261, 249)
        Me.NDEF_AutoWrite.Name = "NDEF_AutoWrite"
        Me.NDEF_AutoWrite.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NDEF_AutoWrite.Size = New System.Drawing.Size(90, 40)
        Me.NDEF_AutoWrite.TabIndex = 118
        Me.Tip.SetToolTip(Me.NDEF_AutoWrite, "Automaticlly write NDEF data to the tag ")
        Me.NDEF_AutoWrite.UseVisualStyleBackColor = True
        '
        'MAC_Total_Number
        '
        Me.MAC_Total_Number.Enabled = False
        Me.MAC_Total_Number.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Total_Number.Location = New System.Drawing.Point(381, 53)
        Me.MAC_Total_Number.Name = "MAC_Total_Number"
        Me.MAC_Total_Number.Size = New System.Drawing.Size(173, 28)
        Me.MAC_Total_Number.TabIndex = 117
        Me.MAC_Total_Number.Text = "0"
        Me.MAC_Total_Number.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MAC_Total_Number_Label
        '
        Me.MAC_Total_Number_Label.AutoSize = True
        Me.MAC_Total_Number_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Total_Number_Label.Location = New System.Drawing.Point(354, 27)
        Me.MAC_Total_Number_Label.Name = "MAC_Total_Number_Label"
        Me.MAC_Total_Number_Label.Size = New System.Drawing.Size(159, 21)
        Me.MAC_Total_Number_Label.TabIndex = 116
        Me.MAC_Total_Number_Label.Text = "MAC Address 總數量"
        '
        'MAC_Failed
        '
        Me.MAC_Failed.Enabled = False
        Me.MAC_Failed.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Failed.Location = New System.Drawing.Point(381, 255)
        Me.MAC_Failed.Name = "MAC_Failed"
        Me.MAC_Failed.Size = New System.Drawing.Size(173, 28)
        Me.MAC_Failed.TabIndex = 115
        Me.MAC_Failed.Text = "0"
        Me.MAC_Failed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Failed_Number_Label
        '
        Me.Failed_Number_Label.AutoSize = True
        Me.Failed_Number_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Failed_Number_Label.Location = New System.Drawing.Point(354, 229)
        Me.Failed_Number_Label.Name = "Failed_Number_Label"
        Me.Failed_Number_Label.Size = New System.Drawing.Size(82, 21)
        Me.Failed_Number_Label.TabIndex = 114
        Me.Failed_Number_Label.Text = "失敗 次數"
        '
        'MAC_Tested_Number
        '
        Me.MAC_Tested_Number.Enabled = False
        Me.MAC_Tested_Number.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Tested_Number.Location = New System.Drawing.Point(381, 188)
        Me.MAC_Tested_Number.Name = "MAC_Tested_Number"
        Me.MAC_Tested_Number.Size = New System.Drawing.Size(173, 28)
        Me.MAC_Tested_Number.TabIndex = 113
        Me.MAC_Tested_Number.Text = "0"
        Me.MAC_Tested_Number.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tested_Number
        '
        Me.Tested_Number.AutoSize = True
        Me.Tested_Number.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Tested_Number.Location = New System.Drawing.Point(354, 162)
        Me.Tested_Number.Name = "Tested_Number"
        Me.Tested_Number.Size = New System.Drawing.Size(125, 21)
        Me.Tested_Number.TabIndex = 112
        Me.Tested_Number.Text = "已測 NTAG 次數"
        '
        'MAC_Counter
        '
        Me.MAC_Counter.Enabled = False
        Me.MAC_Counter.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.MAC_Counter.Location = New System.Drawing.Point(381, 117)
        Me.MAC_Counter.Name = "MAC_Counter"
        Me.MAC_Counter.Size = New System.Drawing.Size(173, 28)
        Me.MAC_Counter.TabIndex = 111
        Me.MAC_Counter.Text = "0"
        Me.MAC_Counter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Havent_Test_MAC
        '
        Me.Havent_Test_MAC.AutoSize = True
        Me.Havent_Test_MAC.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Havent_Test_MAC.Location = New System.Drawing.Point(354, 91)
        Me.Havent_Test_MAC.Name = "Havent_Test_MAC"
        Me.Havent_Test_MAC.Size = New System.Drawing.Size(176, 21)
        Me.Havent_Test_MAC.TabIndex = 110
        Me.Havent_Test_MAC.Text = "MAC Address 待測數量"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 17)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Language"
        Me.Label1.Visible = False
        '
        'Lang_Code
        '
        Me.Lang_Code.AccessibleDescription = ""
        Me.Lang_Code.AccessibleName = ""
        Me.Lang_Code.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.Lang_Code.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Lang_Code.CausesValidation = False
        Me.Lang_Code.Font = New System.Drawing.Font("Calibri", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Lang_Code.FormattingEnabled = True
        Me.Lang_Code.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Lang_Code.Location = New System.Drawing.Point(19, 364)
        Me.Lang_Code.Name = "Lang_Code"
        Me.Lang_Code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lang_Code.Size = New System.Drawing.Size(137, 23)
        Me.Lang_Code.TabIndex = 106
        Me.Lang_Code.TabStop = False
        Me.Lang_Code.Visible = False
        '
        'Bluetooth_Panel
        '
        Me.Bluetooth_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Bluetooth_Panel.Controls.Add(Me.Dev_Class_label)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_Device_Class)
        Me.Bluetooth_Panel.Controls.Add(Me.Label20)
        Me.Bluetooth_Panel.Controls.Add(Me.Label17)
        Me.Bluetooth_Panel.Controls.Add(Me.Label18)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC5)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC4)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC3)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC2)
        Me.Bluetooth_Panel.Controls.Add(Me.Label16)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC1)
        Me.Bluetooth_Panel.Controls.Add(Me.Label15)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC0)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_MAC_Addr)
        Me.Bluetooth_Panel.Controls.Add(Me.BT_DeviceName)
        Me.Bluetooth_Panel.Controls.Add(Me.Device_Name_Label)
        Me.Bluetooth_Panel.Enabled = False
        Me.Bluetooth_Panel.Location = New System.Drawing.Point(7, 27)
        Me.Bluetooth_Panel.Name = "Bluetooth_Panel"
        Me.Bluetooth_Panel.Size = New System.Drawing.Size(344, 201)
        Me.Bluetooth_Panel.TabIndex = 109
        '
        'Dev_Class_label
        '
        Me.Dev_Class_label.AutoSize = True
        Me.Dev_Class_label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Dev_Class_label.Location = New System.Drawing.Point(3, 141)
        Me.Dev_Class_label.Name = "Dev_Class_label"
        Me.Dev_Class_label.Size = New System.Drawing.Size(94, 21)
        Me.Dev_Class_label.TabIndex = 112
        Me.Dev_Class_label.Text = "Device Class"
        '
        'BT_Device_Class
        '
        Me.BT_Device_Class.AccessibleDescription = ""
        Me.BT_Device_Class.AccessibleName = ""
        Me.BT_Device_Class.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.BT_Device_Class.BackColor = System.Drawing.SystemColors.MenuBar
        Me.BT_Device_Class.CausesValidation = False
        Me.BT_Device_Class.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BT_Device_Class.FormattingEnabled = True
        Me.BT_Device_Class.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BT_Device_Class.Location = New System.Drawing.Point(6, 165)
        Me.BT_Device_Class.Name = "BT_Device_Class"
        Me.BT_Device_Class.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BT_Device_Class.Size = New System.Drawing.Size(313, 29)
        Me.BT_Device_Class.TabIndex = 113
        Me.BT_Device_Class.TabStop = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(250, 100)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(12, 17)
        Me.Label20.TabIndex = 122
        Me.Label20.Text = ":"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(198, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(12, 17)
        Me.Label17.TabIndex = 121
        Me.Label17.Text = ":"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(146, 100)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(12, 17)
        Me.Label18.TabIndex = 120
        Me.Label18.Text = ":"
        '
        'BT_MAC5
        '
        Me.BT_MAC5.Enabled = False
        Me.BT_MAC5.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC5.Location = New System.Drawing.Point(267, 95)
        Me.BT_MAC5.Name = "BT_MAC5"
        Me.BT_MAC5.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC5.TabIndex = 119
        Me.BT_MAC5.Text = "00"
        '
        'BT_MAC4
        '
        Me.BT_MAC4.Enabled = False
        Me.BT_MAC4.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC4.Location = New System.Drawing.Point(215, 94)
        Me.BT_MAC4.Name = "BT_MAC4"
        Me.BT_MAC4.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC4.TabIndex = 118
        Me.BT_MAC4.Text = "00"
        '
        'BT_MAC3
        '
        Me.BT_MAC3.Enabled = False
        Me.BT_MAC3.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC3.Location = New System.Drawing.Point(163, 95)
        Me.BT_MAC3.Name = "BT_MAC3"
        Me.BT_MAC3.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC3.TabIndex = 117
        Me.BT_MAC3.Text = "00"
        '
        'BT_MAC2
        '
        Me.BT_MAC2.Enabled = False
        Me.BT_MAC2.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC2.Location = New System.Drawing.Point(112, 95)
        Me.BT_MAC2.Name = "BT_MAC2"
        Me.BT_MAC2.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC2.TabIndex = 116
        Me.BT_MAC2.Text = "00"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(95, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(12, 17)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = ":"
        '
        'BT_MAC1
        '
        Me.BT_MAC1.Enabled = False
        Me.BT_MAC1.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC1.Location = New System.Drawing.Point(59, 95)
        Me.BT_MAC1.Name = "BT_MAC1"
        Me.BT_MAC1.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC1.TabIndex = 114
        Me.BT_MAC1.Text = "00"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Calibri", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(41, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(12, 17)
        Me.Label15.TabIndex = 113
        Me.Label15.Text = ":"
        '
        'BT_MAC0
        '
        Me.BT_MAC0.Enabled = False
        Me.BT_MAC0.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC0.Location = New System.Drawing.Point(6, 95)
        Me.BT_MAC0.Name = "BT_MAC0"
        Me.BT_MAC0.Size = New System.Drawing.Size(30, 28)
        Me.BT_MAC0.TabIndex = 101
        Me.BT_MAC0.Text = "00"
        '
        'BT_MAC_Addr
        '
        Me.BT_MAC_Addr.AutoSize = True
        Me.BT_MAC_Addr.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_MAC_Addr.Location = New System.Drawing.Point(3, 71)
        Me.BT_MAC_Addr.Name = "BT_MAC_Addr"
        Me.BT_MAC_Addr.Size = New System.Drawing.Size(308, 21)
        Me.BT_MAC_Addr.TabIndex = 100
        Me.BT_MAC_Addr.Text = "Next MAC address will be written to device"
        '
        'BT_DeviceName
        '
        Me.BT_DeviceName.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.BT_DeviceName.Location = New System.Drawing.Point(6, 24)
        Me.BT_DeviceName.Name = "BT_DeviceName"
        Me.BT_DeviceName.Size = New System.Drawing.Size(312, 28)
        Me.BT_DeviceName.TabIndex = 99
        '
        'Device_Name_Label
        '
        Me.Device_Name_Label.AutoSize = True
        Me.Device_Name_Label.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Device_Name_Label.Location = New System.Drawing.Point(3, 1)
        Me.Device_Name_Label.Name = "Device_Name_Label"
        Me.Device_Name_Label.Size = New System.Drawing.Size(171, 21)
        Me.Device_Name_Label.TabIndex = 98
        Me.Device_Name_Label.Text = "Bluetooth Device name"
        '
        'Close_Button
        '
        Me.Close_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Close_Button.Image = CType(resources.GetObject("Close_Button.Image"), System.Drawing.Image)
        Me.Close_Button.Location = New System.Drawing.Point(592, 355)
        Me.Close_Button.Name = "Close_Button"
        Me.Close_Button.Size = New System.Drawing.Size(77, 32)
        Me.Close_Button.TabIndex = 98
        Me.Tip.SetToolTip(Me.Close_Button, "Close all functions and back to main form")
        Me.Close_Button.UseVisualStyleBackColor = True
        '
        'EventResult
        '
        Me.EventResult.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.EventResult.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EventResult.Location = New System.Drawing.Point(7, 311)
        Me.EventResult.Name = "EventResult"
        Me.EventResult.Size = New System.Drawing.Size(460, 24)
        Me.EventResult.TabIndex = 99
        '
        'Timer2
        '
        Me.Timer2.Interval = 3000
        '
        'NTAGWriteForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.NTAG_Panel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "NTAGWriteForm"
        Me.Text = "BT NFC Writer"
        Me.NTAG_Panel.ResumeLayout(False)
        Me.NTAG_Panel.PerformLayout()
        Me.Bluetooth_Panel.ResumeLayout(False)
        Me.Bluetooth_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NDEF_Write As System.Windows.Forms.Button
    Friend WithEvents NTAG_Panel As System.Windows.Forms.Panel
    Friend WithEvents Close_Button As System.Windows.Forms.Button
    Friend WithEvents EventResult As System.Windows.Forms.Label
    Friend WithEvents Lang_Code As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Bluetooth_Panel As System.Windows.Forms.Panel
    Friend WithEvents Dev_Class_label As System.Windows.Forms.Label
    Friend WithEvents BT_Device_Class As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents BT_MAC5 As System.Windows.Forms.TextBox
    Friend WithEvents BT_MAC4 As System.Windows.Forms.TextBox
    Friend WithEvents BT_MAC3 As System.Windows.Forms.TextBox
    Friend WithEvents BT_MAC2 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents BT_MAC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents BT_MAC0 As System.Windows.Forms.TextBox
    Friend WithEvents BT_MAC_Addr As System.Windows.Forms.Label
    Friend WithEvents BT_DeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Device_Name_Label As System.Windows.Forms.Label
    Friend WithEvents Tip As System.Windows.Forms.ToolTip
    Friend WithEvents MAC_Counter As System.Windows.Forms.TextBox
    Friend WithEvents Havent_Test_MAC As System.Windows.Forms.Label
    Friend WithEvents MAC_Tested_Number As System.Windows.Forms.TextBox
    Friend WithEvents Tested_Number As System.Windows.Forms.Label
    Friend WithEvents MAC_Total_Number As System.Windows.Forms.TextBox
    Friend WithEvents MAC_Total_Number_Label As System.Windows.Forms.Label
    Friend WithEvents MAC_Failed As System.Windows.Forms.TextBox
    Friend WithEvents Failed_Number_Label As System.Windows.Forms.Label
    Friend WithEvents NDEF_AutoWrite As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
