<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddKw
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtKw = New System.Windows.Forms.TextBox
        Me.btnAppend = New System.Windows.Forms.Button
        Me.btnReplace = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtKw
        '
        Me.txtKw.Location = New System.Drawing.Point(12, 12)
        Me.txtKw.Multiline = True
        Me.txtKw.Name = "txtKw"
        Me.txtKw.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtKw.Size = New System.Drawing.Size(387, 260)
        Me.txtKw.TabIndex = 0
        '
        'btnAppend
        '
        Me.btnAppend.Location = New System.Drawing.Point(40, 280)
        Me.btnAppend.Name = "btnAppend"
        Me.btnAppend.Size = New System.Drawing.Size(153, 23)
        Me.btnAppend.TabIndex = 1
        Me.btnAppend.Text = "追加到基础词列表"
        Me.btnAppend.UseVisualStyleBackColor = True
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(218, 280)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(153, 23)
        Me.btnReplace.TabIndex = 2
        Me.btnReplace.Text = "清空列表后导入"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'frmAddKw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 312)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.btnAppend)
        Me.Controls.Add(Me.txtKw)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddKw"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "添加基础词（每行一个）"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtKw As System.Windows.Forms.TextBox
    Friend WithEvents btnAppend As System.Windows.Forms.Button
    Friend WithEvents btnReplace As System.Windows.Forms.Button
End Class
