<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Btn1 = New System.Windows.Forms.Button()
        Me.Btn2 = New System.Windows.Forms.Button()
        Me.Btn3 = New System.Windows.Forms.Button()
        Me.Btn4 = New System.Windows.Forms.Button()
        Me.Btn5 = New System.Windows.Forms.Button()
        Me.Btn9 = New System.Windows.Forms.Button()
        Me.Btn6 = New System.Windows.Forms.Button()
        Me.Btn7 = New System.Windows.Forms.Button()
        Me.Btn8 = New System.Windows.Forms.Button()
        Me.Btn10 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Btn1
        '
        Me.Btn1.Location = New System.Drawing.Point(11, 10)
        Me.Btn1.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn1.Name = "Btn1"
        Me.Btn1.Size = New System.Drawing.Size(376, 23)
        Me.Btn1.TabIndex = 0
        Me.Btn1.Text = "按图片路径显示图片(函数:saShowImageFromFilePath)"
        Me.Btn1.UseVisualStyleBackColor = True
        '
        'Btn2
        '
        Me.Btn2.Location = New System.Drawing.Point(11, 36)
        Me.Btn2.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn2.Name = "Btn2"
        Me.Btn2.Size = New System.Drawing.Size(376, 23)
        Me.Btn2.TabIndex = 0
        Me.Btn2.Text = "隐藏拓展屏(函数:saShowWindow)"
        Me.Btn2.UseVisualStyleBackColor = True
        '
        'Btn3
        '
        Me.Btn3.Location = New System.Drawing.Point(11, 63)
        Me.Btn3.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn3.Name = "Btn3"
        Me.Btn3.Size = New System.Drawing.Size(376, 23)
        Me.Btn3.TabIndex = 0
        Me.Btn3.Text = "显示拓展屏(函数:saShowWindow)"
        Me.Btn3.UseVisualStyleBackColor = True
        '
        'Btn4
        '
        Me.Btn4.Location = New System.Drawing.Point(11, 89)
        Me.Btn4.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn4.Name = "Btn4"
        Me.Btn4.Size = New System.Drawing.Size(376, 23)
        Me.Btn4.TabIndex = 0
        Me.Btn4.Text = "关闭拓展屏(函数:saCloseWindow)"
        Me.Btn4.UseVisualStyleBackColor = True
        '
        'Btn5
        '
        Me.Btn5.Location = New System.Drawing.Point(11, 115)
        Me.Btn5.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn5.Name = "Btn5"
        Me.Btn5.Size = New System.Drawing.Size(376, 23)
        Me.Btn5.TabIndex = 0
        Me.Btn5.Text = "按文件夹路径播放(函数:saShowImageFromFolderPath)"
        Me.Btn5.UseVisualStyleBackColor = True
        '
        'Btn9
        '
        Me.Btn9.Location = New System.Drawing.Point(11, 219)
        Me.Btn9.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn9.Name = "Btn9"
        Me.Btn9.Size = New System.Drawing.Size(376, 23)
        Me.Btn9.TabIndex = 0
        Me.Btn9.Text = "弹出文件夹选择窗口并播放(函数:saShowImageFromFolder)"
        Me.Btn9.UseVisualStyleBackColor = True
        '
        'Btn6
        '
        Me.Btn6.Location = New System.Drawing.Point(11, 141)
        Me.Btn6.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn6.Name = "Btn6"
        Me.Btn6.Size = New System.Drawing.Size(376, 23)
        Me.Btn6.TabIndex = 0
        Me.Btn6.Text = "暂停播放(函数:saPauseShow)"
        Me.Btn6.UseVisualStyleBackColor = True
        '
        'Btn7
        '
        Me.Btn7.Location = New System.Drawing.Point(11, 167)
        Me.Btn7.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn7.Name = "Btn7"
        Me.Btn7.Size = New System.Drawing.Size(376, 23)
        Me.Btn7.TabIndex = 0
        Me.Btn7.Text = "继续播放(函数:saResumeShow)"
        Me.Btn7.UseVisualStyleBackColor = True
        '
        'Btn8
        '
        Me.Btn8.Location = New System.Drawing.Point(11, 193)
        Me.Btn8.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn8.Name = "Btn8"
        Me.Btn8.Size = New System.Drawing.Size(376, 23)
        Me.Btn8.TabIndex = 0
        Me.Btn8.Text = "停止播放(函数:saStopShow)"
        Me.Btn8.UseVisualStyleBackColor = True
        '
        'Btn10
        '
        Me.Btn10.Location = New System.Drawing.Point(11, 245)
        Me.Btn10.Margin = New System.Windows.Forms.Padding(2)
        Me.Btn10.Name = "Btn10"
        Me.Btn10.Size = New System.Drawing.Size(376, 23)
        Me.Btn10.TabIndex = 0
        Me.Btn10.Text = "弹出文件多选窗口并播放(函数:saShowImageFromSelector)"
        Me.Btn10.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(11, 291)
        Me.Button1.Margin = New System.Windows.Forms.Padding(2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(376, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "带定时属性的单图片显示(函数:Timeout_ShowImageFromFilePath)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(11, 318)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(376, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "多图定时显示：Timeout_ShowImageFromFilePath"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(11, 345)
        Me.Button3.Margin = New System.Windows.Forms.Padding(2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(376, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "带定时属性窗口创建(函数:Timeout_CreateWindow)"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(11, 372)
        Me.Button4.Margin = New System.Windows.Forms.Padding(2)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(376, 23)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "带定时属性窗口关闭(函数:Timeout_CloseWindow)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(11, 399)
        Me.Button5.Margin = New System.Windows.Forms.Padding(2)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(376, 23)
        Me.Button5.TabIndex = 0
        Me.Button5.Text = "带定时属性的窗口显示(函数:Timeout_ShowWindow)"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(11, 426)
        Me.Button6.Margin = New System.Windows.Forms.Padding(2)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(376, 23)
        Me.Button6.TabIndex = 0
        Me.Button6.Text = "带定时属性的窗口隐藏(函数:Timeout_ShowWindow)"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 463)
        Me.Controls.Add(Me.Btn8)
        Me.Controls.Add(Me.Btn7)
        Me.Controls.Add(Me.Btn6)
        Me.Controls.Add(Me.Btn4)
        Me.Controls.Add(Me.Btn3)
        Me.Controls.Add(Me.Btn2)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Btn10)
        Me.Controls.Add(Me.Btn9)
        Me.Controls.Add(Me.Btn5)
        Me.Controls.Add(Me.Btn1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Btn1 As Button
    Friend WithEvents Btn2 As Button
    Friend WithEvents Btn3 As Button
    Friend WithEvents Btn4 As Button
    Friend WithEvents Btn5 As Button
    Friend WithEvents Btn9 As Button
    Friend WithEvents Btn6 As Button
    Friend WithEvents Btn7 As Button
    Friend WithEvents Btn8 As Button
    Friend WithEvents Btn10 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
End Class
