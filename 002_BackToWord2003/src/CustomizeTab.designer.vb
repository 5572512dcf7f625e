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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button
        Me.chkJapaneseGreetingsToolBar = New System.Windows.Forms.CheckBox
        Me.chkWebToolsToolBar = New System.Windows.Forms.CheckBox
        Me.chkWebToolBar = New System.Windows.Forms.CheckBox
        Me.chkVisualBasicToolBar = New System.Windows.Forms.CheckBox
        Me.chkDrawingToolBar = New System.Windows.Forms.CheckBox
        Me.chkPictureToolBar = New System.Windows.Forms.CheckBox
        Me.chkMailMergeToolBar = New System.Windows.Forms.CheckBox
        Me.chkExtendedFormattingToolBar = New System.Windows.Forms.CheckBox
        Me.chkAutoTextToolBar = New System.Windows.Forms.CheckBox
        Me.chkTablesAndBordersToolBar = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.chkWordCountToolBar = New System.Windows.Forms.CheckBox
        Me.chkEMailToolBar = New System.Windows.Forms.CheckBox
        Me.chkFormsToolBar = New System.Windows.Forms.CheckBox
        Me.chkFunctionKeyDisplayToolBar = New System.Windows.Forms.CheckBox
        Me.chkWordArtToolBar = New System.Windows.Forms.CheckBox
        Me.chkFramesToolBar = New System.Windows.Forms.CheckBox
        Me.chkDatabaseToolBar = New System.Windows.Forms.CheckBox
        Me.chkReviewingToolBar = New System.Windows.Forms.CheckBox
        Me.chkControlToolBar = New System.Windows.Forms.CheckBox
        Me.chkOutliningToolBar = New System.Windows.Forms.CheckBox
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
        Me.OK_Button.TabIndex = 20
        Me.OK_Button.Text = "閉じる"
        '
        'chkJapaneseGreetingsToolBar
        '
        Me.chkJapaneseGreetingsToolBar.AutoSize = True
        Me.chkJapaneseGreetingsToolBar.Location = New System.Drawing.Point(51, 109)
        Me.chkJapaneseGreetingsToolBar.Name = "chkJapaneseGreetingsToolBar"
        Me.chkJapaneseGreetingsToolBar.Size = New System.Drawing.Size(86, 17)
        Me.chkJapaneseGreetingsToolBar.TabIndex = 3
        Me.chkJapaneseGreetingsToolBar.Text = "あいさつ文(&J)"
        Me.chkJapaneseGreetingsToolBar.UseVisualStyleBackColor = True
        '
        'chkWebToolsToolBar
        '
        Me.chkWebToolsToolBar.AutoSize = True
        Me.chkWebToolsToolBar.Location = New System.Drawing.Point(51, 80)
        Me.chkWebToolsToolBar.Name = "chkWebToolsToolBar"
        Me.chkWebToolsToolBar.Size = New System.Drawing.Size(98, 17)
        Me.chkWebToolsToolBar.TabIndex = 2
        Me.chkWebToolsToolBar.Text = "Web ツール(&W)"
        Me.chkWebToolsToolBar.UseVisualStyleBackColor = True
        '
        'chkWebToolBar
        '
        Me.chkWebToolBar.AutoSize = True
        Me.chkWebToolBar.Location = New System.Drawing.Point(51, 51)
        Me.chkWebToolBar.Name = "chkWebToolBar"
        Me.chkWebToolBar.Size = New System.Drawing.Size(62, 17)
        Me.chkWebToolBar.TabIndex = 1
        Me.chkWebToolBar.Text = "Web(&E)"
        Me.chkWebToolBar.UseVisualStyleBackColor = True
        '
        'chkVisualBasicToolBar
        '
        Me.chkVisualBasicToolBar.AutoSize = True
        Me.chkVisualBasicToolBar.Location = New System.Drawing.Point(51, 22)
        Me.chkVisualBasicToolBar.Name = "chkVisualBasicToolBar"
        Me.chkVisualBasicToolBar.Size = New System.Drawing.Size(96, 17)
        Me.chkVisualBasicToolBar.TabIndex = 0
        Me.chkVisualBasicToolBar.Text = "Visual Basic(&V)"
        Me.chkVisualBasicToolBar.UseVisualStyleBackColor = True
        '
        'chkDrawingToolBar
        '
        Me.chkDrawingToolBar.AutoSize = True
        Me.chkDrawingToolBar.Location = New System.Drawing.Point(270, 196)
        Me.chkDrawingToolBar.Name = "chkDrawingToolBar"
        Me.chkDrawingToolBar.Size = New System.Drawing.Size(88, 17)
        Me.chkDrawingToolBar.TabIndex = 16
        Me.chkDrawingToolBar.Text = "図形描画(&D)"
        Me.chkDrawingToolBar.UseVisualStyleBackColor = True
        '
        'chkPictureToolBar
        '
        Me.chkPictureToolBar.AutoSize = True
        Me.chkPictureToolBar.Location = New System.Drawing.Point(270, 167)
        Me.chkPictureToolBar.Name = "chkPictureToolBar"
        Me.chkPictureToolBar.Size = New System.Drawing.Size(51, 17)
        Me.chkPictureToolBar.TabIndex = 15
        Me.chkPictureToolBar.Text = "図(&C)"
        Me.chkPictureToolBar.UseVisualStyleBackColor = True
        '
        'chkMailMergeToolBar
        '
        Me.chkMailMergeToolBar.AutoSize = True
        Me.chkMailMergeToolBar.Location = New System.Drawing.Point(270, 138)
        Me.chkMailMergeToolBar.Name = "chkMailMergeToolBar"
        Me.chkMailMergeToolBar.Size = New System.Drawing.Size(107, 17)
        Me.chkMailMergeToolBar.TabIndex = 14
        Me.chkMailMergeToolBar.Text = "差し込み印刷(&P)"
        Me.chkMailMergeToolBar.UseVisualStyleBackColor = True
        '
        'chkExtendedFormattingToolBar
        '
        Me.chkExtendedFormattingToolBar.AutoSize = True
        Me.chkExtendedFormattingToolBar.Location = New System.Drawing.Point(270, 80)
        Me.chkExtendedFormattingToolBar.Name = "chkExtendedFormattingToolBar"
        Me.chkExtendedFormattingToolBar.Size = New System.Drawing.Size(111, 17)
        Me.chkExtendedFormattingToolBar.TabIndex = 12
        Me.chkExtendedFormattingToolBar.Text = "拡張書式設定(&X)"
        Me.chkExtendedFormattingToolBar.UseVisualStyleBackColor = True
        '
        'chkAutoTextToolBar
        '
        Me.chkAutoTextToolBar.AutoSize = True
        Me.chkAutoTextToolBar.Location = New System.Drawing.Point(270, 225)
        Me.chkAutoTextToolBar.Name = "chkAutoTextToolBar"
        Me.chkAutoTextToolBar.Size = New System.Drawing.Size(76, 17)
        Me.chkAutoTextToolBar.TabIndex = 17
        Me.chkAutoTextToolBar.Text = "定型句(&U)"
        Me.chkAutoTextToolBar.UseVisualStyleBackColor = True
        '
        'chkTablesAndBordersToolBar
        '
        Me.chkTablesAndBordersToolBar.AutoSize = True
        Me.chkTablesAndBordersToolBar.Location = New System.Drawing.Point(270, 109)
        Me.chkTablesAndBordersToolBar.Name = "chkTablesAndBordersToolBar"
        Me.chkTablesAndBordersToolBar.Size = New System.Drawing.Size(63, 17)
        Me.chkTablesAndBordersToolBar.TabIndex = 13
        Me.chkTablesAndBordersToolBar.Text = "罫線(&B)"
        Me.chkTablesAndBordersToolBar.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(271, 323)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 21
        '
        'chkWordCountToolBar
        '
        Me.chkWordCountToolBar.AutoSize = True
        Me.chkWordCountToolBar.Location = New System.Drawing.Point(270, 283)
        Me.chkWordCountToolBar.Name = "chkWordCountToolBar"
        Me.chkWordCountToolBar.Size = New System.Drawing.Size(98, 17)
        Me.chkWordCountToolBar.TabIndex = 19
        Me.chkWordCountToolBar.Text = "文字カウント(&Z)"
        Me.chkWordCountToolBar.UseVisualStyleBackColor = True
        '
        'chkEMailToolBar
        '
        Me.chkEMailToolBar.AutoSize = True
        Me.chkEMailToolBar.Location = New System.Drawing.Point(270, 254)
        Me.chkEMailToolBar.Name = "chkEMailToolBar"
        Me.chkEMailToolBar.Size = New System.Drawing.Size(96, 17)
        Me.chkEMailToolBar.TabIndex = 18
        Me.chkEMailToolBar.Text = "電子 メール(&M)"
        Me.chkEMailToolBar.UseVisualStyleBackColor = True
        '
        'chkFormsToolBar
        '
        Me.chkFormsToolBar.AutoSize = True
        Me.chkFormsToolBar.Location = New System.Drawing.Point(51, 283)
        Me.chkFormsToolBar.Name = "chkFormsToolBar"
        Me.chkFormsToolBar.Size = New System.Drawing.Size(74, 17)
        Me.chkFormsToolBar.TabIndex = 9
        Me.chkFormsToolBar.Text = "フォーム(&F)"
        Me.chkFormsToolBar.UseVisualStyleBackColor = True
        '
        'chkFunctionKeyDisplayToolBar
        '
        Me.chkFunctionKeyDisplayToolBar.AutoSize = True
        Me.chkFunctionKeyDisplayToolBar.Location = New System.Drawing.Point(51, 254)
        Me.chkFunctionKeyDisplayToolBar.Name = "chkFunctionKeyDisplayToolBar"
        Me.chkFunctionKeyDisplayToolBar.Size = New System.Drawing.Size(153, 17)
        Me.chkFunctionKeyDisplayToolBar.TabIndex = 8
        Me.chkFunctionKeyDisplayToolBar.Text = "ファンクション キーの表示(&T)"
        Me.chkFunctionKeyDisplayToolBar.UseVisualStyleBackColor = True
        '
        'chkWordArtToolBar
        '
        Me.chkWordArtToolBar.AutoSize = True
        Me.chkWordArtToolBar.Location = New System.Drawing.Point(270, 51)
        Me.chkWordArtToolBar.Name = "chkWordArtToolBar"
        Me.chkWordArtToolBar.Size = New System.Drawing.Size(95, 17)
        Me.chkWordArtToolBar.TabIndex = 11
        Me.chkWordArtToolBar.Text = "ワードアート(&R)"
        Me.chkWordArtToolBar.UseVisualStyleBackColor = True
        '
        'chkFramesToolBar
        '
        Me.chkFramesToolBar.AutoSize = True
        Me.chkFramesToolBar.Location = New System.Drawing.Point(270, 22)
        Me.chkFramesToolBar.Name = "chkFramesToolBar"
        Me.chkFramesToolBar.Size = New System.Drawing.Size(77, 17)
        Me.chkFramesToolBar.TabIndex = 10
        Me.chkFramesToolBar.Text = "フレーム(&H)"
        Me.chkFramesToolBar.UseVisualStyleBackColor = True
        '
        'chkDatabaseToolBar
        '
        Me.chkDatabaseToolBar.AutoSize = True
        Me.chkDatabaseToolBar.Location = New System.Drawing.Point(51, 225)
        Me.chkDatabaseToolBar.Name = "chkDatabaseToolBar"
        Me.chkDatabaseToolBar.Size = New System.Drawing.Size(96, 17)
        Me.chkDatabaseToolBar.TabIndex = 7
        Me.chkDatabaseToolBar.Text = "データベース(&A)"
        Me.chkDatabaseToolBar.UseVisualStyleBackColor = True
        '
        'chkReviewingToolBar
        '
        Me.chkReviewingToolBar.AutoSize = True
        Me.chkReviewingToolBar.Location = New System.Drawing.Point(51, 196)
        Me.chkReviewingToolBar.Name = "chkReviewingToolBar"
        Me.chkReviewingToolBar.Size = New System.Drawing.Size(108, 17)
        Me.chkReviewingToolBar.TabIndex = 6
        Me.chkReviewingToolBar.Text = "チェック/コメント(&K)"
        Me.chkReviewingToolBar.UseVisualStyleBackColor = True
        '
        'chkControlToolBar
        '
        Me.chkControlToolBar.AutoSize = True
        Me.chkControlToolBar.Location = New System.Drawing.Point(51, 167)
        Me.chkControlToolBar.Name = "chkControlToolBar"
        Me.chkControlToolBar.Size = New System.Drawing.Size(160, 17)
        Me.chkControlToolBar.TabIndex = 5
        Me.chkControlToolBar.Text = "コントロール ツールボックス(&O)"
        Me.chkControlToolBar.UseVisualStyleBackColor = True
        '
        'chkOutliningToolBar
        '
        Me.chkOutliningToolBar.AutoSize = True
        Me.chkOutliningToolBar.Location = New System.Drawing.Point(51, 138)
        Me.chkOutliningToolBar.Name = "chkOutliningToolBar"
        Me.chkOutliningToolBar.Size = New System.Drawing.Size(90, 17)
        Me.chkOutliningToolBar.TabIndex = 4
        Me.chkOutliningToolBar.Text = "アウトライン(&L)"
        Me.chkOutliningToolBar.UseVisualStyleBackColor = True
        '
        'chkStartFromScratch
        '
        Me.chkStartFromScratch.AutoSize = True
        Me.chkStartFromScratch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartFromScratch.Location = New System.Drawing.Point(51, 312)
        Me.chkStartFromScratch.Name = "chkStartFromScratch"
        Me.chkStartFromScratch.Size = New System.Drawing.Size(238, 17)
        Me.chkStartFromScratch.TabIndex = 22
        Me.chkStartFromScratch.Text = "Back to 2003以外のタブを非表示にする"
        Me.chkStartFromScratch.UseVisualStyleBackColor = True
        '
        'CustomizeTab
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(469, 375)
        Me.Controls.Add(Me.chkStartFromScratch)
        Me.Controls.Add(Me.chkJapaneseGreetingsToolBar)
        Me.Controls.Add(Me.chkWebToolsToolBar)
        Me.Controls.Add(Me.chkWebToolBar)
        Me.Controls.Add(Me.chkVisualBasicToolBar)
        Me.Controls.Add(Me.chkDrawingToolBar)
        Me.Controls.Add(Me.chkPictureToolBar)
        Me.Controls.Add(Me.chkMailMergeToolBar)
        Me.Controls.Add(Me.chkExtendedFormattingToolBar)
        Me.Controls.Add(Me.chkAutoTextToolBar)
        Me.Controls.Add(Me.chkTablesAndBordersToolBar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.chkWordCountToolBar)
        Me.Controls.Add(Me.chkEMailToolBar)
        Me.Controls.Add(Me.chkFormsToolBar)
        Me.Controls.Add(Me.chkFunctionKeyDisplayToolBar)
        Me.Controls.Add(Me.chkWordArtToolBar)
        Me.Controls.Add(Me.chkFramesToolBar)
        Me.Controls.Add(Me.chkDatabaseToolBar)
        Me.Controls.Add(Me.chkReviewingToolBar)
        Me.Controls.Add(Me.chkControlToolBar)
        Me.Controls.Add(Me.chkOutliningToolBar)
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
    Friend WithEvents chkJapaneseGreetingsToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebToolsToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisualBasicToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkPictureToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkMailMergeToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkExtendedFormattingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoTextToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkTablesAndBordersToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkWordCountToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkEMailToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFormsToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFunctionKeyDisplayToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkWordArtToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkFramesToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatabaseToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkReviewingToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkControlToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutliningToolBar As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartFromScratch As System.Windows.Forms.CheckBox

End Class
