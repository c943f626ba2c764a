Namespace Global.ZenvaVex.Registry
    ''' <summary>
    ''' Keeps values in the current user's registry under Software\ZenvaVex\(section). As in
    ''' ConnectMySQL, blnShowError True shows a critical MsgBox on a failure; otherwise it is silent.
    ''' </summary>
    Public Class edtRegistryD
        Private Const m_strRootKey As String = "Software\ZenvaVex\"

        ''' <summary>
        ''' Returns the value saved under the section and key, "" when none is saved or on failure.
        ''' </summary>
        Public Function gfnc_strRegistry(ByVal strSection As String, ByVal strKey As String, ByVal blnShowError As Boolean) As String
            gfnc_strRegistry = ""
            Try
                Using objKey As Global.Microsoft.Win32.RegistryKey = Global.Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_strRootKey & strSection)
                    If objKey IsNot Nothing Then gfnc_strRegistry = CStr(objKey.GetValue(strKey, ""))
                End Using
            Catch ex As Exception
                msub_ShowMessage(ex, blnShowError)
            End Try
        End Function

        ''' <summary>
        ''' Saves the value under the section and key; returns False when it could not.
        ''' </summary>
        Public Function gfnc_blnSetRegistry(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String, ByVal blnShowError As Boolean) As Boolean
            gfnc_blnSetRegistry = False
            Try
                Using objKey As Global.Microsoft.Win32.RegistryKey = Global.Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_strRootKey & strSection)
                    objKey.SetValue(strKey, strValue)
                End Using
                gfnc_blnSetRegistry = True
            Catch ex As Exception
                msub_ShowMessage(ex, blnShowError)
            End Try
        End Function

        Private Sub msub_ShowMessage(ByVal ex As Exception, ByVal blnShowError As Boolean)
            If blnShowError = True Then
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End If
        End Sub
    End Class
End Namespace
