<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class img25kdialog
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
        Me.folderlabel = New System.Windows.Forms.Label()
        Me.infolderbox = New System.Windows.Forms.TextBox()
        Me.browsebutton = New System.Windows.Forms.Button()
        Me.kanrifilebox = New System.Windows.Forms.ComboBox()
        Me.scalebox = New System.Windows.Forms.ComboBox()
        Me.convertbutton = New System.Windows.Forms.Button()
        Me.folderdialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'folderlabel
        '
        Me.folderlabel.AutoSize = True
        Me.folderlabel.Location = New System.Drawing.Point(12, 15)
        Me.folderlabel.Name = "folderlabel"
        Me.folderlabel.Size = New System.Drawing.Size(77, 12)
        Me.folderlabel.TabIndex = 0
        Me.folderlabel.Text = "入力フォルダー"
        '
        'infolderbox
        '
        Me.infolderbox.Location = New System.Drawing.Point(95, 12)
        Me.infolderbox.Name = "infolderbox"
        Me.infolderbox.ReadOnly = True
        Me.infolderbox.Size = New System.Drawing.Size(250, 19)
        Me.infolderbox.TabIndex = 1
        '
        'browsebutton
        '
        Me.browsebutton.Location = New System.Drawing.Point(351, 10)
        Me.browsebutton.Name = "browsebutton"
        Me.browsebutton.Size = New System.Drawing.Size(75, 23)
        Me.browsebutton.TabIndex = 2
        Me.browsebutton.Text = "参照"
        Me.browsebutton.UseVisualStyleBackColor = True
        '
        'kanrifilebox
        '
        Me.kanrifilebox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.kanrifilebox.Location = New System.Drawing.Point(95, 41)
        Me.kanrifilebox.Name = "kanrifilebox"
        Me.kanrifilebox.Size = New System.Drawing.Size(250, 20)
        Me.kanrifilebox.TabIndex = 3
        '
        'scalebox
        '
        Me.scalebox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.scalebox.Items.AddRange(New Object() {"25000", "50000", "200000"})
        Me.scalebox.Location = New System.Drawing.Point(95, 70)
        Me.scalebox.Name = "scalebox"
        Me.scalebox.Size = New System.Drawing.Size(121, 20)
        Me.scalebox.TabIndex = 4
        '
        'convertbutton
        '
        Me.convertbutton.Location = New System.Drawing.Point(351, 68)
        Me.convertbutton.Name = "convertbutton"
        Me.convertbutton.Size = New System.Drawing.Size(75, 23)
        Me.convertbutton.TabIndex = 5
        Me.convertbutton.Text = "変換"
        Me.convertbutton.UseVisualStyleBackColor = True
        '
        'img25kdialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 103)
        Me.Controls.Add(Me.convertbutton)
        Me.Controls.Add(Me.scalebox)
        Me.Controls.Add(Me.kanrifilebox)
        Me.Controls.Add(Me.browsebutton)
        Me.Controls.Add(Me.infolderbox)
        Me.Controls.Add(Me.folderlabel)
        Me.Name = "img25kdialog"
        Me.Text = "数値地図画像変換"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents folderlabel As System.Windows.Forms.Label
    Friend WithEvents infolderbox As System.Windows.Forms.TextBox
    Friend WithEvents browsebutton As System.Windows.Forms.Button
    Friend WithEvents kanrifilebox As System.Windows.Forms.ComboBox
    Friend WithEvents scalebox As System.Windows.Forms.ComboBox
    Friend WithEvents convertbutton As System.Windows.Forms.Button
    Friend WithEvents folderdialog As System.Windows.Forms.FolderBrowserDialog
End Class
