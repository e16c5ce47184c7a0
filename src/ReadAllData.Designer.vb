<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReadAllData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReadAllData))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DisplayAllData = New System.Windows.Forms.TextBox()
        Me.DisplayAllASCIIData = New System.Windows.Forms.TextBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DisplayAllData)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DisplayAllASCIIData)
        Me.SplitContainer1.Size = New System.Drawing.Size(929, 511)
        Me.SplitContainer1.SplitterDistance = 571
        Me.SplitContainer1.SplitterIncrement = 2
        Me.SplitContainer1.TabIndex = 0
        '
        'DisplayAllData
        '
        Me.DisplayAllData.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayAllData.Location = New System.Drawing.Point(3, 22)
        Me.DisplayAllData.Multiline = True
        Me.DisplayAllData.Name = "DisplayAllData"
        Me.DisplayAllData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DisplayAllData.Size = New System.Drawing.Size(565, 466)
        Me.DisplayAllData.TabIndex = 0
        '
        'DisplayAllASCIIData
        '
        Me.DisplayAllASCIIData.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayAllASCIIData.Location = New System.Drawing.Point(3, 22)
        Me.DisplayAllASCIIData.Multiline = True
        Me.DisplayAllASCIIData.Name = "DisplayAllASCIIData"
        Me.DisplayAllASCIIData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DisplayAllASCIIData.Size = New System.Drawing.Size(339, 460)
        Me.DisplayAllASCIIData.TabIndex = 1
        '
        'ReadAllData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 511)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReadAllData"
        Me.Text = "ReadAllData"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DisplayAllData As System.Windows.Forms.TextBox
    Friend WithEvents DisplayAllASCIIData As System.Windows.Forms.TextBox
End Class
