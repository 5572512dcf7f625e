<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomizeTab
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.chkControlToolBar = New System.Windows.Forms.CheckBox()
        Me.chkOutliningToolBar = New System.Windows.Forms.CheckBox()
        Me.chkWebToolBar = New System.Windows.Forms.CheckBox()
        Me.chkVisualBasicToolBar = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkReviewingToolBar = New System.Windows.Forms.CheckBox()
        Me.chkDrawingToolBar = New System.Windows.Forms.CheckBox()
        Me.chkPictureToolBar = New System.Windows.Forms.CheckBox()
        Me.chkTablesAndBordersToolBar = New System.Windows.Forms.CheckBox()
        Me.chkWordArtToolBar = New System.Windows.Forms.CheckBox()
        Me.chkStartFromScratch = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OK_Button.Location = New System.Drawing.Point(39, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 9
        Me.OK_Button.Text = "閉じる"
        '
        'chkControlToolBar
        '
        Me.chkControlToolBar.AutoSize = True
        Me.chkControlToolBar.Location = New System.Drawing.Point(62, 118)
        Me.chkControlToolBar.Name = "chkControlToolBar"
        Me.chkControlToolBar.Size = New System.Drawing.Size(160, 17)
        Me.chkControlToolBar.TabIndex = 3
        Me.chkControlToolBar.Text = "コントロール ツールボックス(&O)"
        Me.chkControlToolBar.UseVisualStyleBackColor = True
        '
        'chkOutliningToolBar
        '
        Me.chkOutliningToolBar.AutoSize = True
        Me.chkOutliningToolBar.Location = New System.Drawing.Point(62, 87)
        Me.chkOutliningToolBar.Name = "chkOutliningToolBar"
        Me.chkOutliningToolBar.Size = New System.Drawing.Size(90, 17)
        Me.chkOutliningToolBar.TabIndex = 2
        Me.chkOutliningToolBar.Text = "アウトライン(&L)"
        Me.chkOutliningToolBar.UseVisualStyleBackColor = True
        '
        'chkWebToolBar
        '
        Me.chkWebToolBar.AutoSize = True
        Me.chkWebToolBar.Location = New System.Drawing.Point(62, 56)
        Me.chkWebToolBar.Name = "chkWebToolBar"
        Me.chkWebToolBar.Size = New System.Drawing.Size(62, 17)
        Me.chkWebToolBar.TabIndex = 1
        Me.chkWebToolBar.Text = "Web(&E)"
        Me.chkWebToolBar.UseVisualStyleBackColor = True
        '
        'chkVisualBasicToolBar
        '
        Me.chkVisualBasicToolBar.AutoSize = True
        Me.chkVisualBasicToolBar.Location = New System.Drawing.Point(62, 25)
        Me.chkVisualBasicToolBar.Name = "chkVisualBasicToolBar"
        Me.chkVisualBasicToolBar.Size = New System.Drawing.Size(96, 17)
        Me.chkVisualBasicToolBar.TabIndex = 0
        Me.chkVisualBasicToolBar.Text = "Visual Basic(&V)"
        Me.chkVisualBasicToolBar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(306, 166)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'chkReviewingToolBar
        '
        Me.chkReviewingToolBar.AutoSize = True
        Me.chkReviewingToolBar.Location = New System.Drawing.Point(62, 149)
        Me.chkReviewingToolBar.Name = "chkReviewingToolBar"
        Me.chkReviewingToolBar.Size = New System.Drawing.Size(108, 17)
        Me.chkReviewingToolBar.TabIndex = 4
        Me.chkReviewingToolBar.Text = "チェック/コメント(&K)"
        Me.chkReviewingToolBar.UseVisualStyleBackColor = True
        '
        'chkDrawingToolBar
        '
        Me.chkDrawingToolBar.AutoSize = True
        Me.chkDrawingToolBar.Location = New System.Drawing.Point(281, 118)
        Me.chkDrawingToolBar.Name = "chkDrawingToolBar"
        Me.chkDrawingToolBar.Size = New System.Drawing.Size(88, 17)
        Me.chkDrawingToolBar.TabIndex = 8
        Me.chkDrawingToolBar.Text = "図形描画(&D)"
        Me.chkDrawingToolBar.UseVisualStyleBackColor = True
        '
        'chkPictureToolBar
        '
        Me.chkPictureToolBar.AutoSize = True
        Me.chkPictureToolBar.Location = New System.Drawing.Point(281, 87)
        Me.chkPictureToolBar.Name = "chkPictureToolBar"
        Me.chkPictureToolBar.Size = New System.Drawing.Size(51, 17)
        Me.chkPictureToolBar.TabIndex = 7
        Me.chkPictureToolBar.Text = "図(&C)"
        Me.chkPictureToolBar.UseVisualStyleBackColor = True
        '
        'chkTablesAndBordersToolBar
        '
        Me.chkTablesAndBordersToolBar.AutoSize = True
        Me.chkTablesAndBordersToolBar.Location = New System.Drawing.Point(281, 56)
        Me.chkTablesAndBordersToolBar.Name = "chkTablesAndBordersToolBar"
        Me.chkTablesAndBordersToolBar.Size = New System.Drawing.Size(63, 17)
        Me.chkTablesAndBordersToolBar.TabIndex = 6
        Me.chkTablesAndBordersToolBar.Text = "罫線(&B)"
        Me.chkTablesAndBordersToolBar.UseVisualStyleBackColor = True
        '
        'chkWordArtToolBar
        '
        Me.chkWordArtToolBar.AutoSize = True
        Me.chkWordArtToolBar.Location = New System.Drawing.Point(281, 25)
        Me.chkWordArtToolBar.Name = "chkWordArtToolBar"
        Me.chkWordArtToolBar.Size = New System.Drawing.Size(95, 17)
        Me.chkWordArtToolBar.TabIndex = 5
        Me.chkWordArtToolBar.Text = "ワードアート(&R)"
        Me.chkWordArtToolBar.UseVisualStyleBackColor = True
        '
        'chkStartFromScratch
        '
        Me.chkStartFromScratch.AutoSize = True
        Me.chkStartFromScratch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartFromScratch.Location = New System.Drawing.Point(62, 180)
        Me.chkStartFromScratch.Name = "chkStartFromScratch"
        Me.chkStartFromScratch.Size = New System.Drawing.Size(238, 17)
        Me.chkStartFromScratch.TabIndex = 20
        Me.chkStartFromScratch.Text = "Back to 2003以外のタブを非表示にする"
        Me.chkStartFromScratch.UseVisualStyleBackColor = True
        '
        'CustomizeTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 220)
        Me.Controls.Add(Me.chkStartFromScratch)
        Me.Controls.Add(Me.chkControlToolBar)
        Me.Controls.Add(Me.chkOutliningToolBar)
        Me.Controls.Add(Me.chkWebToolBar)
        Me.Controls.Add(Me.chkVisualBasicToolBar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.chkReviewingToolBar)
        Me.Controls.Add(Me.chkDrawingToolBar)
        Me.Controls.Add(Me.chkPictureToolBar)
        Me.Controls.Add(Me.chkTablesAndBordersToolBar)
        Me.Controls.Add(Me.chkWordArtToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomizeTab"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ツール バー の設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents chkControlToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutliningToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisualBasicToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkReviewingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPictureToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkTablesAndBordersToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWordArtToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartFromScratch As System.Windows.Forms.CheckBox

End Class
