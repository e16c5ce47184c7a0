<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrMsgBox))
        Me.ErrMsgText = New System.Windows.Forms.Label()
        Me.Close_Button = New System.Windows.Forms.Button()
        Me.ResultPicture = New System.Windows.Forms.PictureBox()
        CType(Me.ResultPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ErrMsgText
        '
        Me.ErrMsgText.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ErrMsgText.Font = New System.Drawing.Font("Calibri", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrMsgText.Location = New System.Drawing.Point(127, 63)
        Me.ErrMsgText.Name = "ErrMsgText"
        Me.ErrMsgText.Size = New System.Drawing.Size(446, 64)
        Me.ErrMsgText.TabIndex = 3
        Me.ErrMsgText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Close_Button
        '
        Me.Close_Button.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Close_Button.Image = CType(resources.GetObject("Close_Button.Image"), System.Drawing.Image)
        Me.Close_Button.Location = New System.Drawing.Point(508, 171)
        Me.Close_Button.Name = "Close_Button"
        Me.Close_Button.Size = New System.Drawing.Size(77, 32)
        Me.Close_Button.TabIndex = 99
        Me.Close_Button.UseVisualStyleBackColor = True
        '
        'ResultPicture
        '
        Me.ResultPicture.ErrorImage = My.Resources.Resources._Error
        Me.ResultPicture.Image = My.Resources.Resources._Error
        Me.ResultPicture.Location = New System.Drawing.Point(9, 63)
        Me.ResultPicture.Name = "ResultPicture"
        Me.ResultPicture.Size = New System.Drawing.Size(100, 64)
        Me.ResultPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ResultPicture.TabIndex = 0
        Me.ResultPicture.TabStop = False
        '
        'ErrMsgBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.Close_Button)
        Me.Controls.Add(Me.ErrMsgText)
        Me.Controls.Add(Me.ResultPicture)
        Me.Name = "ErrMsgBox"
        Me.Text = "Result Message"
        CType(Me.ResultPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ResultPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ErrMsgText As System.Windows.Forms.Label
    Friend WithEvents Close_Button As System.Windows.Forms.Button
End Class
