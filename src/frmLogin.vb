' Edits a MySQL connect string shaped UID/PWD@DBN:SRV(PRT). The caller sets ConnectString before
' showing the form, because Load splits it into the text boxes. Login rebuilds the string from the
' boxes, stores every part except the password in the registry, and returns OK.
Option Explicit On 

Imports System.Windows.Forms
Public Class frmLogin

	Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim wConnectMySQL As New ConnectMySQL(False)
		' Either marker string clears every box. Any other value is split, and elements 0 and 2–4
		' are used, so the password box always starts empty.
		Select Case m_strConnectString
			Case "接続エラー", "未設定"
				Me.txtUID.Text = ""
				Me.txtPWD.Text = ""
				Me.txtDBN.Text = ""
				Me.txtSRV.Text = ""
				Me.txtPRT.Text = ""
			Case Else
				Dim astr() As String = wConnectMySQL.ffnc_strConnectStringSplit(m_strConnectString)
				Me.txtUID.Text = astr(0)
				Me.txtPWD.Text = ""
				Me.txtDBN.Text = astr(2)
				Me.txtSRV.Text = astr(3)
				Me.txtPRT.Text = astr(4)
		End Select
	End Sub

	Dim m_strConnectString As String

	Friend Property ConnectString() As String
		Get
			Return m_strConnectString
		End Get
		Set(ByVal Value As String)
			m_strConnectString = Value
		End Set
	End Property

	Private Sub cmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogin.Click
		Dim wRegistry As New edtRegistryD, strErr As String = "", strPrevious As String = m_strConnectString
		' Each empty field is left out of the string and adds ", name" to strErr. For example,
		' empty user and password boxes give ", ユーザー名, パスワード", and Mid(strErr, 3) later drops the
		' leading ", ".
		m_strConnectString = ""
		If Me.txtUID.Text.Trim.Length > 0 Then
			m_strConnectString += Me.txtUID.Text.Trim
		Else
			strErr &= ", ユーザー名"
		End If
		If Me.txtPWD.Text.Trim.Length > 0 Then
			m_strConnectString += "/" & Me.txtPWD.Text.Trim
		Else
			strErr &= ", パスワード"
		End If

		If Me.txtDBN.Text.Trim.Length > 0 Then
			m_strConnectString += "@" & Me.txtDBN.Text.Trim
		Else
			strErr &= ", データベース名"
		End If
		If Me.txtSRV.Text.Trim.Length > 0 Then
			m_strConnectString += ":" & Me.txtSRV.Text.Trim
		Else
			strErr &= ", サーバー名"
		End If
		' A zero port becomes 3306, and the port is always appended, so it never adds an error.
		If Me.txtPRT.Value = 0 Then Me.txtPRT.Value = 3306
		m_strConnectString += "(" & Me.txtPRT.Text.Trim & ")"
		If strErr.Trim.Length = 0 Then
			' The password is never written to the registry.
			wRegistry.gfnc_blnSetRegistry("ConnectMySQL", "UID", Me.txtUID.Text.Trim, False)
			wRegistry.gfnc_blnSetRegistry("ConnectMySQL", "DBN", Me.txtDBN.Text.Trim, False)
			wRegistry.gfnc_blnSetRegistry("ConnectMySQL", "SRV", Me.txtSRV.Text.Trim, False)
			wRegistry.gfnc_blnSetRegistry("ConnectMySQL", "PRT", Me.txtPRT.Text.Trim, False)
			Me.DialogResult = DialogResult.OK
		Else
			' A failed login keeps the string that the dialog was given, so ｷｬﾝｾﾙ returns it unchanged.
			m_strConnectString = strPrevious
			MsgBox(Mid(strErr, 3) & " が入力されていません" & vbCrLf & "正しく入力してください", MsgBoxStyle.Critical, Me.Text)
		End If
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		' Closing leaves ConnectString as the caller set it.
		Me.Close()
	End Sub

End Class
