<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class img25kstatus
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.statusclose = New System.Windows.Forms.Button()
        Me.statustext = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'statusclose
        '
        Me.statusclose.Location = New System.Drawing.Point(105, 185)
        Me.statusclose.Name = "statusclose"
        Me.statusclose.Size = New System.Drawing.Size(75, 23)
        Me.statusclose.TabIndex = 1
        Me.statusclose.Text = "閉じる"
        Me.statusclose.UseVisualStyleBackColor = True
        '
        'statustext
        '
        Me.statustext.Location = New System.Drawing.Point(12, 12)
        Me.statustext.Name = "statustext"
        Me.statustext.Size = New System.Drawing.Size(260, 167)
        Me.statustext.TabIndex = 2
        Me.statustext.Text = ""
        '
        'img25kstatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 219)
        Me.Controls.Add(Me.statustext)
        Me.Controls.Add(Me.statusclose)
        Me.Name = "img25kstatus"
        Me.Text = "変換ステータス"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents statusclose As System.Windows.Forms.Button
    Friend WithEvents statustext As System.Windows.Forms.RichTextBox
End Class
