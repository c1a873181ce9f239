<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReplaceTabTitle2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNew = New System.Windows.Forms.TextBox
        Me.txtOld = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSuffix = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optMatchS = New System.Windows.Forms.RadioButton
        Me.optMatchP = New System.Windows.Forms.RadioButton
        Me.optMatchW = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 12)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Find what:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNew
        '
        Me.txtNew.Location = New System.Drawing.Point(96, 163)
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Size = New System.Drawing.Size(310, 19)
        Me.txtNew.TabIndex = 2
        '
        'txtOld
        '
        Me.txtOld.Location = New System.Drawing.Point(96, 129)
        Me.txtOld.Name = "txtOld"
        Me.txtOld.Size = New System.Drawing.Size(310, 19)
        Me.txtOld.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(423, 235)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(84, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(316, 235)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 12)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Replace with:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 12)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Add suffix:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtSuffix
        '
        Me.txtSuffix.Location = New System.Drawing.Point(96, 197)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(310, 19)
        Me.txtSuffix.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optMatchS)
        Me.GroupBox1.Controls.Add(Me.optMatchP)
        Me.GroupBox1.Controls.Add(Me.optMatchW)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtURL)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(506, 96)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Target URL"
        '
        'optMatchS
        '
        Me.optMatchS.AutoSize = True
        Me.optMatchS.Location = New System.Drawing.Point(304, 66)
        Me.optMatchS.Name = "optMatchS"
        Me.optMatchS.Size = New System.Drawing.Size(71, 16)
        Me.optMatchS.TabIndex = 3
        Me.optMatchS.TabStop = True
        Me.optMatchS.Text = "Substring"
        Me.optMatchS.UseVisualStyleBackColor = True
        '
        'optMatchP
        '
        Me.optMatchP.AutoSize = True
        Me.optMatchP.Location = New System.Drawing.Point(214, 66)
        Me.optMatchP.Name = "optMatchP"
        Me.optMatchP.Size = New System.Drawing.Size(53, 16)
        Me.optMatchP.TabIndex = 2
        Me.optMatchP.TabStop = True
        Me.optMatchP.Text = "Prefix"
        Me.optMatchP.UseVisualStyleBackColor = True
        '
        'optMatchW
        '
        Me.optMatchW.AutoSize = True
        Me.optMatchW.Location = New System.Drawing.Point(105, 66)
        Me.optMatchW.Name = "optMatchW"
        Me.optMatchW.Size = New System.Drawing.Size(81, 16)
        Me.optMatchW.TabIndex = 1
        Me.optMatchW.TabStop = True
        Me.optMatchW.Text = "Whole word"
        Me.optMatchW.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 12)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Match:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 12)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "URL String:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(84, 28)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(400, 19)
        Me.txtURL.TabIndex = 0
        '
        'frmReplaceTabTitle2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 276)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSuffix)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNew)
        Me.Controls.Add(Me.txtOld)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReplaceTabTitle2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Replace Tab Title"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNew As System.Windows.Forms.TextBox
    Friend WithEvents txtOld As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSuffix As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optMatchW As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents optMatchS As System.Windows.Forms.RadioButton
    Friend WithEvents optMatchP As System.Windows.Forms.RadioButton
End Class
