<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomizeTab
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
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
        Me.OK_Button = New System.Windows.Forms.Button
        Me.chkWebToolBar = New System.Windows.Forms.CheckBox
        Me.chkWordArtToolBar = New System.Windows.Forms.CheckBox
        Me.chkFormulaAuditingToolBar = New System.Windows.Forms.CheckBox
        Me.chkListToolBar = New System.Windows.Forms.CheckBox
        Me.chkFormsToolBar = New System.Windows.Forms.CheckBox
        Me.chkPivotTableToolBar = New System.Windows.Forms.CheckBox
        Me.chkReviewingToolBar = New System.Windows.Forms.CheckBox
        Me.chkControlToolBar = New System.Windows.Forms.CheckBox
        Me.chkChartToolBar = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.chkVisualBasicToolBar = New System.Windows.Forms.CheckBox
        Me.chkTextToSpeechToolBar = New System.Windows.Forms.CheckBox
        Me.chkDrawingToolBar = New System.Windows.Forms.CheckBox
        Me.chkPictureToolBar = New System.Windows.Forms.CheckBox
        Me.chkExteralDataToolBar = New System.Windows.Forms.CheckBox
        Me.chkProtectionToolBar = New System.Windows.Forms.CheckBox
        Me.chkBordersToolBar = New System.Windows.Forms.CheckBox
        Me.chkWatchWindowToolBar = New System.Windows.Forms.CheckBox
        Me.chkStartFromScratch = New System.Windows.Forms.CheckBox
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
        Me.OK_Button.TabIndex = 17
        Me.OK_Button.Text = "閉じる"
        '
        'chkWebToolBar
        '
        Me.chkWebToolBar.AutoSize = True
        Me.chkWebToolBar.Location = New System.Drawing.Point(57, 86)
        Me.chkWebToolBar.Name = "chkWebToolBar"
        Me.chkWebToolBar.Size = New System.Drawing.Size(62, 17)
        Me.chkWebToolBar.TabIndex = 2
        Me.chkWebToolBar.Text = "Web(&E)"
        Me.chkWebToolBar.UseVisualStyleBackColor = True
        '
        'chkWordArtToolBar
        '
        Me.chkWordArtToolBar.AutoSize = True
        Me.chkWordArtToolBar.Location = New System.Drawing.Point(276, 55)
        Me.chkWordArtToolBar.Name = "chkWordArtToolBar"
        Me.chkWordArtToolBar.Size = New System.Drawing.Size(95, 17)
        Me.chkWordArtToolBar.TabIndex = 10
        Me.chkWordArtToolBar.Text = "ワードアート(&R)"
        Me.chkWordArtToolBar.UseVisualStyleBackColor = True
        '
        'chkFormulaAuditingToolBar
        '
        Me.chkFormulaAuditingToolBar.AutoSize = True
        Me.chkFormulaAuditingToolBar.Location = New System.Drawing.Point(276, 24)
        Me.chkFormulaAuditingToolBar.Name = "chkFormulaAuditingToolBar"
        Me.chkFormulaAuditingToolBar.Size = New System.Drawing.Size(118, 17)
        Me.chkFormulaAuditingToolBar.TabIndex = 9
        Me.chkFormulaAuditingToolBar.Text = "ワークシート分析(&A)"
        Me.chkFormulaAuditingToolBar.UseVisualStyleBackColor = True
        '
        'chkListToolBar
        '
        Me.chkListToolBar.AutoSize = True
        Me.chkListToolBar.Location = New System.Drawing.Point(57, 272)
        Me.chkListToolBar.Name = "chkListToolBar"
        Me.chkListToolBar.Size = New System.Drawing.Size(62, 17)
        Me.chkListToolBar.TabIndex = 8
        Me.chkListToolBar.Text = "リスト(&L)"
        Me.chkListToolBar.UseVisualStyleBackColor = True
        '
        'chkFormsToolBar
        '
        Me.chkFormsToolBar.AutoSize = True
        Me.chkFormsToolBar.Location = New System.Drawing.Point(57, 241)
        Me.chkFormsToolBar.Name = "chkFormsToolBar"
        Me.chkFormsToolBar.Size = New System.Drawing.Size(74, 17)
        Me.chkFormsToolBar.TabIndex = 7
        Me.chkFormsToolBar.Text = "フォーム(&F)"
        Me.chkFormsToolBar.UseVisualStyleBackColor = True
        '
        'chkPivotTableToolBar
        '
        Me.chkPivotTableToolBar.AutoSize = True
        Me.chkPivotTableToolBar.Location = New System.Drawing.Point(57, 210)
        Me.chkPivotTableToolBar.Name = "chkPivotTableToolBar"
        Me.chkPivotTableToolBar.Size = New System.Drawing.Size(111, 17)
        Me.chkPivotTableToolBar.TabIndex = 6
        Me.chkPivotTableToolBar.Text = "ピボットテーブル(&T)"
        Me.chkPivotTableToolBar.UseVisualStyleBackColor = True
        '
        'chkReviewingToolBar
        '
        Me.chkReviewingToolBar.AutoSize = True
        Me.chkReviewingToolBar.Location = New System.Drawing.Point(57, 179)
        Me.chkReviewingToolBar.Name = "chkReviewingToolBar"
        Me.chkReviewingToolBar.Size = New System.Drawing.Size(108, 17)
        Me.chkReviewingToolBar.TabIndex = 5
        Me.chkReviewingToolBar.Text = "チェック/コメント(&K)"
        Me.chkReviewingToolBar.UseVisualStyleBackColor = True
        '
        'chkControlToolBar
        '
        Me.chkControlToolBar.AutoSize = True
        Me.chkControlToolBar.Location = New System.Drawing.Point(57, 148)
        Me.chkControlToolBar.Name = "chkControlToolBar"
        Me.chkControlToolBar.Size = New System.Drawing.Size(160, 17)
        Me.chkControlToolBar.TabIndex = 4
        Me.chkControlToolBar.Text = "コントロール ツールボックス(&O)"
        Me.chkControlToolBar.UseVisualStyleBackColor = True
        '
        'chkChartToolBar
        '
        Me.chkChartToolBar.AutoSize = True
        Me.chkChartToolBar.Location = New System.Drawing.Point(57, 117)
        Me.chkChartToolBar.Name = "chkChartToolBar"
        Me.chkChartToolBar.Size = New System.Drawing.Size(65, 17)
        Me.chkChartToolBar.TabIndex = 3
        Me.chkChartToolBar.Text = "グラフ(&G)"
        Me.chkChartToolBar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(266, 291)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 18
        '
        'chkVisualBasicToolBar
        '
        Me.chkVisualBasicToolBar.AutoSize = True
        Me.chkVisualBasicToolBar.Location = New System.Drawing.Point(57, 55)
        Me.chkVisualBasicToolBar.Name = "chkVisualBasicToolBar"
        Me.chkVisualBasicToolBar.Size = New System.Drawing.Size(96, 17)
        Me.chkVisualBasicToolBar.TabIndex = 1
        Me.chkVisualBasicToolBar.Text = "Visual Basic(&V)"
        Me.chkVisualBasicToolBar.UseVisualStyleBackColor = True
        '
        'chkTextToSpeechToolBar
        '
        Me.chkTextToSpeechToolBar.AutoSize = True
        Me.chkTextToSpeechToolBar.Location = New System.Drawing.Point(276, 210)
        Me.chkTextToSpeechToolBar.Name = "chkTextToSpeechToolBar"
        Me.chkTextToSpeechToolBar.Size = New System.Drawing.Size(84, 17)
        Me.chkTextToSpeechToolBar.TabIndex = 15
        Me.chkTextToSpeechToolBar.Text = "読み上げ(&S)"
        Me.chkTextToSpeechToolBar.UseVisualStyleBackColor = True
        '
        'chkDrawingToolBar
        '
        Me.chkDrawingToolBar.AutoSize = True
        Me.chkDrawingToolBar.Location = New System.Drawing.Point(276, 179)
        Me.chkDrawingToolBar.Name = "chkDrawingToolBar"
        Me.chkDrawingToolBar.Size = New System.Drawing.Size(88, 17)
        Me.chkDrawingToolBar.TabIndex = 14
        Me.chkDrawingToolBar.Text = "図形描画(&D)"
        Me.chkDrawingToolBar.UseVisualStyleBackColor = True
        '
        'chkPictureToolBar
        '
        Me.chkPictureToolBar.AutoSize = True
        Me.chkPictureToolBar.Location = New System.Drawing.Point(276, 148)
        Me.chkPictureToolBar.Name = "chkPictureToolBar"
        Me.chkPictureToolBar.Size = New System.Drawing.Size(51, 17)
        Me.chkPictureToolBar.TabIndex = 13
        Me.chkPictureToolBar.Text = "図(&C)"
        Me.chkPictureToolBar.UseVisualStyleBackColor = True
        '
        'chkExteralDataToolBar
        '
        Me.chkExteralDataToolBar.AutoSize = True
        Me.chkExteralDataToolBar.Location = New System.Drawing.Point(276, 86)
        Me.chkExteralDataToolBar.Name = "chkExteralDataToolBar"
        Me.chkExteralDataToolBar.Size = New System.Drawing.Size(91, 17)
        Me.chkExteralDataToolBar.TabIndex = 11
        Me.chkExteralDataToolBar.Text = "外部データ(&X)"
        Me.chkExteralDataToolBar.UseVisualStyleBackColor = True
        '
        'chkProtectionToolBar
        '
        Me.chkProtectionToolBar.AutoSize = True
        Me.chkProtectionToolBar.Location = New System.Drawing.Point(276, 241)
        Me.chkProtectionToolBar.Name = "chkProtectionToolBar"
        Me.chkProtectionToolBar.Size = New System.Drawing.Size(63, 17)
        Me.chkProtectionToolBar.TabIndex = 16
        Me.chkProtectionToolBar.Text = "保護(&P)"
        Me.chkProtectionToolBar.UseVisualStyleBackColor = True
        '
        'chkBordersToolBar
        '
        Me.chkBordersToolBar.AutoSize = True
        Me.chkBordersToolBar.Location = New System.Drawing.Point(276, 117)
        Me.chkBordersToolBar.Name = "chkBordersToolBar"
        Me.chkBordersToolBar.Size = New System.Drawing.Size(63, 17)
        Me.chkBordersToolBar.TabIndex = 12
        Me.chkBordersToolBar.Text = "罫線(&B)"
        Me.chkBordersToolBar.UseVisualStyleBackColor = True
        '
        'chkWatchWindowToolBar
        '
        Me.chkWatchWindowToolBar.AutoSize = True
        Me.chkWatchWindowToolBar.Location = New System.Drawing.Point(57, 24)
        Me.chkWatchWindowToolBar.Name = "chkWatchWindowToolBar"
        Me.chkWatchWindowToolBar.Size = New System.Drawing.Size(128, 17)
        Me.chkWatchWindowToolBar.TabIndex = 0
        Me.chkWatchWindowToolBar.Text = "[ウォッチ] ウィンドウ(&W)"
        Me.chkWatchWindowToolBar.UseVisualStyleBackColor = True
        '
        'chkStartFromScratch
        '
        Me.chkStartFromScratch.AutoSize = True
        Me.chkStartFromScratch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartFromScratch.Location = New System.Drawing.Point(57, 303)
        Me.chkStartFromScratch.Name = "chkStartFromScratch"
        Me.chkStartFromScratch.Size = New System.Drawing.Size(238, 17)
        Me.chkStartFromScratch.TabIndex = 19
        Me.chkStartFromScratch.Text = "Back to 2003以外のタブを非表示にする"
        Me.chkStartFromScratch.UseVisualStyleBackColor = True
        '
        'CustomizeTab
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 345)
        Me.Controls.Add(Me.chkStartFromScratch)
        Me.Controls.Add(Me.chkWebToolBar)
        Me.Controls.Add(Me.chkWordArtToolBar)
        Me.Controls.Add(Me.chkFormulaAuditingToolBar)
        Me.Controls.Add(Me.chkListToolBar)
        Me.Controls.Add(Me.chkFormsToolBar)
        Me.Controls.Add(Me.chkPivotTableToolBar)
        Me.Controls.Add(Me.chkReviewingToolBar)
        Me.Controls.Add(Me.chkControlToolBar)
        Me.Controls.Add(Me.chkChartToolBar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.chkVisualBasicToolBar)
        Me.Controls.Add(Me.chkTextToSpeechToolBar)
        Me.Controls.Add(Me.chkDrawingToolBar)
        Me.Controls.Add(Me.chkPictureToolBar)
        Me.Controls.Add(Me.chkExteralDataToolBar)
        Me.Controls.Add(Me.chkProtectionToolBar)
        Me.Controls.Add(Me.chkBordersToolBar)
        Me.Controls.Add(Me.chkWatchWindowToolBar)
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
    Friend WithEvents chkWebToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWordArtToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormulaAuditingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkListToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormsToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPivotTableToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkReviewingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkControlToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkChartToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkVisualBasicToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkTextToSpeechToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPictureToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkExteralDataToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkProtectionToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkBordersToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWatchWindowToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartFromScratch As System.Windows.Forms.CheckBox

End Class
