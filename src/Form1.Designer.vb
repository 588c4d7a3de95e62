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
        Me.components = New System.ComponentModel.Container
        Me.ComboBoxCardNo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBoxDin = New System.Windows.Forms.GroupBox
        Me.GroupBoxDout = New System.Windows.Forms.GroupBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'ComboBoxCardNo
        '
        Me.ComboBoxCardNo.FormattingEnabled = True
        Me.ComboBoxCardNo.Location = New System.Drawing.Point(64, 12)
        Me.ComboBoxCardNo.Name = "ComboBoxCardNo"
        Me.ComboBoxCardNo.Size = New System.Drawing.Size(64, 20)
        Me.ComboBoxCardNo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "卡号："
        '
        'GroupBoxDin
        '
        Me.GroupBoxDin.Location = New System.Drawing.Point(27, 38)
        Me.GroupBoxDin.Name = "GroupBoxDin"
        Me.GroupBoxDin.Size = New System.Drawing.Size(509, 143)
        Me.GroupBoxDin.TabIndex = 2
        Me.GroupBoxDin.TabStop = False
        Me.GroupBoxDin.Text = "输入"
        '
        'GroupBoxDout
        '
        Me.GroupBoxDout.Location = New System.Drawing.Point(27, 194)
        Me.GroupBoxDout.Name = "GroupBoxDout"
        Me.GroupBoxDout.Size = New System.Drawing.Size(509, 143)
        Me.GroupBoxDout.TabIndex = 3
        Me.GroupBoxDout.TabStop = False
        Me.GroupBoxDout.Text = "输出"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 366)
        Me.Controls.Add(Me.GroupBoxDout)
        Me.Controls.Add(Me.GroupBoxDin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBoxCardNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "PCIe-1230 Demo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBoxCardNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxDin As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxDout As System.Windows.Forms.GroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
