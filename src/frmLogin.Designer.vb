<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtUID = New ZenvaVex.CustomControl.cctTextBox()
		Me.txtPWD = New ZenvaVex.CustomControl.cctTextBox()
		Me.txtDBN = New ZenvaVex.CustomControl.cctTextBox()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdLogin = New System.Windows.Forms.Button()
		Me.txtSRV = New ZenvaVex.CustomControl.cctTextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtPRT = New ZenvaVex.CustomControl.cctTextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.Location = New System.Drawing.Point(12, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(82, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "ユーザー名"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label2.Location = New System.Drawing.Point(12, 41)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(82, 13)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "パスワード"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label3.Location = New System.Drawing.Point(12, 67)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(112, 13)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "データベース名"
		'
		'txtUID
		'
		Me.txtUID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtUID.BlackList = ""
		Me.txtUID.clrError = System.Drawing.Color.Pink
		Me.txtUID.clrGotFocus = System.Drawing.Color.Yellow
		Me.txtUID.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.txtUID.FormatString = ""
		Me.txtUID.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtUID.Location = New System.Drawing.Point(137, 12)
		Me.txtUID.MaxDate = New Date(9999, 12, 31, 0, 0, 0, 0)
		Me.txtUID.MaxFigure = 7
		Me.txtUID.MaxLength = 20
		Me.txtUID.MaxTime = New Date(1, 1, 1, 23, 59, 59, 0)
		Me.txtUID.MaxValue = CType(2147483647, Decimal)
		Me.txtUID.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtUID.MinTime = New Date(CType(0, Long))
		Me.txtUID.MinValue = CType(-2147483648, Decimal)
		Me.txtUID.Name = "txtUID"
		Me.txtUID.Size = New System.Drawing.Size(147, 20)
		Me.txtUID.StyleMode = ZenvaVex.CustomControl.cctTextBox.genm_StyleMode.IMEモード制御
		Me.txtUID.TabIndex = 0
		Me.txtUID.Value = ""
		Me.txtUID.WhiteList = ""
		'
		'txtPWD
		'
		Me.txtPWD.BlackList = ""
		Me.txtPWD.clrError = System.Drawing.Color.Pink
		Me.txtPWD.clrGotFocus = System.Drawing.Color.Yellow
		Me.txtPWD.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.txtPWD.FormatString = ""
		Me.txtPWD.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtPWD.Location = New System.Drawing.Point(137, 38)
		Me.txtPWD.MaxDate = New Date(9999, 12, 31, 0, 0, 0, 0)
		Me.txtPWD.MaxFigure = 7
		Me.txtPWD.MaxLength = 20
		Me.txtPWD.MaxTime = New Date(1, 1, 1, 23, 59, 59, 0)
		Me.txtPWD.MaxValue = CType(2147483647, Decimal)
		Me.txtPWD.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtPWD.MinTime = New Date(CType(0, Long))
		Me.txtPWD.MinValue = CType(-2147483648, Decimal)
		Me.txtPWD.Name = "txtPWD"
		Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPWD.Size = New System.Drawing.Size(147, 20)
		Me.txtPWD.StyleMode = ZenvaVex.CustomControl.cctTextBox.genm_StyleMode.IMEモード制御
		Me.txtPWD.TabIndex = 1
		Me.txtPWD.Value = ""
		Me.txtPWD.WhiteList = ""
		'
		'txtDBN
		'
		Me.txtDBN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtDBN.BlackList = ""
		Me.txtDBN.clrError = System.Drawing.Color.Pink
		Me.txtDBN.clrGotFocus = System.Drawing.Color.Yellow
		Me.txtDBN.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.txtDBN.FormatString = ""
		Me.txtDBN.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtDBN.Location = New System.Drawing.Point(137, 64)
		Me.txtDBN.MaxDate = New Date(9999, 12, 31, 0, 0, 0, 0)
		Me.txtDBN.MaxFigure = 7
		Me.txtDBN.MaxLength = 30
		Me.txtDBN.MaxTime = New Date(1, 1, 1, 23, 59, 59, 0)
		Me.txtDBN.MaxValue = CType(2147483647, Decimal)
		Me.txtDBN.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtDBN.MinTime = New Date(CType(0, Long))
		Me.txtDBN.MinValue = CType(-2147483648, Decimal)
		Me.txtDBN.Name = "txtDBN"
		Me.txtDBN.Size = New System.Drawing.Size(217, 20)
		Me.txtDBN.StyleMode = ZenvaVex.CustomControl.cctTextBox.genm_StyleMode.IMEモード制御
		Me.txtDBN.TabIndex = 2
		Me.txtDBN.Value = ""
		Me.txtDBN.WhiteList = ""
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(267, 150)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(87, 25)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'cmdLogin
		'
		Me.cmdLogin.Location = New System.Drawing.Point(16, 150)
		Me.cmdLogin.Name = "cmdLogin"
		Me.cmdLogin.Size = New System.Drawing.Size(87, 25)
		Me.cmdLogin.TabIndex = 5
		Me.cmdLogin.Text = "ログイン"
		Me.cmdLogin.UseVisualStyleBackColor = True
		'
		'txtSRV
		'
		Me.txtSRV.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtSRV.BlackList = ""
		Me.txtSRV.clrError = System.Drawing.Color.Pink
		Me.txtSRV.clrGotFocus = System.Drawing.Color.Yellow
		Me.txtSRV.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.txtSRV.FormatString = ""
		Me.txtSRV.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtSRV.Location = New System.Drawing.Point(137, 90)
		Me.txtSRV.MaxDate = New Date(9999, 12, 31, 0, 0, 0, 0)
		Me.txtSRV.MaxFigure = 7
		Me.txtSRV.MaxLength = 30
		Me.txtSRV.MaxTime = New Date(1, 1, 1, 23, 59, 59, 0)
		Me.txtSRV.MaxValue = CType(2147483647, Decimal)
		Me.txtSRV.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtSRV.MinTime = New Date(CType(0, Long))
		Me.txtSRV.MinValue = CType(-2147483648, Decimal)
		Me.txtSRV.Name = "txtSRV"
		Me.txtSRV.Size = New System.Drawing.Size(217, 20)
		Me.txtSRV.StyleMode = ZenvaVex.CustomControl.cctTextBox.genm_StyleMode.IMEモード制御
		Me.txtSRV.TabIndex = 3
		Me.txtSRV.Value = ""
		Me.txtSRV.WhiteList = ""
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label4.Location = New System.Drawing.Point(12, 93)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(82, 13)
		Me.Label4.TabIndex = 9
		Me.Label4.Text = "サーバー名"
		'
		'txtPRT
		'
		Me.txtPRT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.txtPRT.BlackList = ""
		Me.txtPRT.clrError = System.Drawing.Color.Pink
		Me.txtPRT.clrGotFocus = System.Drawing.Color.Yellow
		Me.txtPRT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
		Me.txtPRT.FormatString = "0"
		Me.txtPRT.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtPRT.Location = New System.Drawing.Point(137, 116)
		Me.txtPRT.MaxDate = New Date(9999, 12, 31, 0, 0, 0, 0)
		Me.txtPRT.MaxFigure = 4
		Me.txtPRT.MaxLength = 4
		Me.txtPRT.MaxTime = New Date(1, 1, 1, 23, 59, 59, 0)
		Me.txtPRT.MaxValue = CType(2147483647, Decimal)
		Me.txtPRT.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.txtPRT.MinTime = New Date(CType(0, Long))
		Me.txtPRT.MinValue = CType(-2147483648, Decimal)
		Me.txtPRT.Name = "txtPRT"
		Me.txtPRT.Size = New System.Drawing.Size(35, 20)
		Me.txtPRT.StyleMode = ZenvaVex.CustomControl.cctTextBox.genm_StyleMode.数値モード制御
		Me.txtPRT.TabIndex = 4
		Me.txtPRT.Text = "3306"
		Me.txtPRT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtPRT.Value = "0"
		Me.txtPRT.WhiteList = ""
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label5.Location = New System.Drawing.Point(12, 119)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(77, 13)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "ポート番号"
		'
		'frmLogin
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(370, 187)
		Me.ControlBox = False
		Me.Controls.Add(Me.txtPRT)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtSRV)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdLogin)
		Me.Controls.Add(Me.txtDBN)
		Me.Controls.Add(Me.txtPWD)
		Me.Controls.Add(Me.txtUID)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Name = "frmLogin"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "MySQL ログイン"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtUID As ZenvaVex.CustomControl.cctTextBox
	Friend WithEvents txtPWD As ZenvaVex.CustomControl.cctTextBox
	Friend WithEvents txtDBN As ZenvaVex.CustomControl.cctTextBox
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents cmdLogin As System.Windows.Forms.Button
	Friend WithEvents txtSRV As ZenvaVex.CustomControl.cctTextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txtPRT As ZenvaVex.CustomControl.cctTextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
