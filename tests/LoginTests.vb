''' <summary>
''' gsub_Login through the default instance frmLogin, the remembered login and the
''' dialog's entry boxes. A timer drives the real dialog and closes it.
''' </summary>
Public Class LoginTests
    ''' <summary>
    ''' The five boxes' text in the order user, password, database, server, port, joined by commas,
    ''' so the whole dialog can be compared at once.
    ''' </summary>
    Private Shared Function gfnc_Boxes(ByVal objForm As Form) As String
        Return String.Join(",", {"txtUID", "txtPWD", "txtDBN", "txtSRV", "txtPRT"}.Select(Function(s) gfnc_Box(objForm, s).Text))
    End Function

    ''' <summary>
    ''' Fills the boxes with the test login, taking only the password and port from the caller.
    ''' </summary>
    Private Shared Sub msub_Fill(ByVal objForm As Form, ByVal strPWD As String, ByVal strPRT As String)
        gfnc_Box(objForm, "txtUID").Text = UID
        gfnc_Box(objForm, "txtPWD").Text = strPWD
        gfnc_Box(objForm, "txtDBN").Text = DBN
        gfnc_Box(objForm, "txtSRV").Text = SRV
        gfnc_Box(objForm, "txtPRT").Text = strPRT
    End Sub

    <Fact>
    Public Sub Login_Prefills_NamesAnEmptyField_ThenConnectsWithWhatWasTyped()
        Dim objCon As New ConnectMySQL()
        objCon.UID = "someone"
        objCon.PWD = "secret"
        objCon.DBN = "shop"
        objCon.SRV = "dbhost"
        objCon.PRT = "3307"
        ' Counts the times the dialog is handed over, which shows whether a failed login brings it
        ' back.
        Dim intStep As Integer = 0
        Dim strPrefill As String = ""
        Dim objForm As Form = Nothing
        Dim lstMessage As List(Of String) = gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                intStep += 1
                If intStep = 1 Then
                    strPrefill = gfnc_Boxes(f)
                    msub_Fill(f, "", "")
                    gsub_Click(f, "cmdLogin")
                ElseIf intStep = 2 Then
                    msub_Fill(f, PWD, "")
                    gsub_Click(f, "cmdLogin")
                    objForm = f
                End If
            End Sub)
        ' The prefill holds every value set before the login except the password.
        Assert.Equal("someone,,shop,dbhost,3307", strPrefill)
        ' Only the empty password is reported. The empty port raises no message and shows 3306
        ' after the second click, which connects.
        Assert.Equal(1, lstMessage.Count)
        Assert.StartsWith("MySQL ログイン|パスワード が入力されていません", lstMessage(0))
        Assert.Equal(2, intStep)
        Assert.Equal("3306", gfnc_Box(objForm, "txtPRT").Text)
        Assert.Equal(2, objCon.gfnc_getDataTable("SELECT * FROM item").Rows.Count)
    End Sub

    <Fact>
    Public Sub Login_CancelKeepsThePreviousValues_AndASecondLoginReplacesThem()
        Dim objCon As New ConnectMySQL()
        objCon.UID = UID
        objCon.PWD = PWD
        objCon.DBN = DBN
        objCon.SRV = SRV
        Dim intStep As Integer = 0
        Dim lstMessage As List(Of String) = gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                intStep += 1
                If intStep = 1 Then
                    msub_Fill(f, "", "3306")
                    gsub_Click(f, "cmdLogin")
                Else
                    gsub_Click(f, "cmdCancel")
                End If
            End Sub)
        ' A failed attempt brings the dialog back. Cancelling it keeps the values set before, so
        ' the read still works.
        Assert.Equal(1, lstMessage.Count)
        Assert.NotNull(objCon.gfnc_getDataTable("SELECT * FROM item"))

        gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                msub_Fill(f, PWD, "3306")
                gfnc_Box(f, "txtDBN").Text = "zvempty"
                gsub_Click(f, "cmdLogin")
            End Sub)
        ' Only the database differs from the first login, so SELECT DATABASE() shows which login
        ' is in use.
        Assert.Equal("zvempty", objCon.gfnc_getDataTable("SELECT DATABASE()").Rows(0)(0))
        ' Cancelling after a successful login keeps that login rather than going back to the
        ' earlier values.
        gfnc_Drive(Sub() objCon.gsub_Login(), Sub(f) gsub_Click(f, "cmdCancel"))
        Assert.Equal("zvempty", objCon.gfnc_getDataTable("SELECT DATABASE()").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub LoginFromRegistry_PrefillsTheLastLogin_WithoutThePassword()
        Dim objCon As New ConnectMySQL()
        gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                msub_Fill(f, PWD, "3306")
                gsub_Click(f, "cmdLogin")
            End Sub)
        ' The first instance, with nothing set, saved its login. A new instance prefills from it
        ' through gsub_Login(True).
        Dim objNext As New ConnectMySQL()
        Dim strPrefill As String = ""
        gfnc_Drive(
            Sub() objNext.gsub_Login(True),
            Sub(f)
                strPrefill = gfnc_Boxes(f)
                gsub_Click(f, "cmdCancel")
            End Sub)
        Assert.Equal(UID & ",," & DBN & "," & SRV & ",3306", strPrefill)
        ' The password is saved empty, so it can never be prefilled.
        Assert.Equal("", New edtRegistryD().gfnc_strRegistry("ConnectMySQL", "PWD", False))
    End Sub

    <Fact>
    Public Sub PortBox_TakesDigitsOnly_UpToMaxFigure()
        Dim objCon As New ConnectMySQL()
        Dim strTyped As String = ""
        gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                Dim txtPRT As ZenvaVex.CustomControl.cctTextBox = gfnc_Box(f, "txtPRT")
                ' MaxLength is raised above the number of keys typed, so only MaxFigure can stop
                ' the input.
                txtPRT.MaxLength = 10
                txtPRT.Text = ""
                txtPRT.Focus()
                gsub_Type("12a3456")
                strTyped = txtPRT.Text
                gsub_Click(f, "cmdCancel")
            End Sub)
        ' The a is rejected as no digit. After four digits, each further digit is rejected because
        ' nothing is selected.
        Assert.Equal("1234", strTyped)
    End Sub

    <Fact>
    Public Sub Boxes_ShowTheFocusColour_AndTheErrorColourForAValueOutOfRange()
        Dim objCon As New ConnectMySQL()
        Dim strColour As String = ""
        gfnc_Drive(
            Sub() objCon.gsub_Login(),
            Sub(f)
                Dim txtUID As ZenvaVex.CustomControl.cctTextBox = gfnc_Box(f, "txtUID")
                Dim txtPRT As ZenvaVex.CustomControl.cctTextBox = gfnc_Box(f, "txtPRT")
                txtPRT.Focus()
                strColour = txtUID.BackColor.Name & "," & txtPRT.BackColor.Name
                ' txtUID keeps its own colour while txtPRT has focus and is yellow. After MaxValue
                ' drops to 1000 and focus moves, txtUID turns yellow, and txtPRT, whose value is
                ' over 1000, turns pink instead of its own colour.
                txtPRT.MaxValue = 1000
                txtUID.Focus()
                strColour &= "," & txtUID.BackColor.Name & "," & txtPRT.BackColor.Name
                gsub_Click(f, "cmdCancel")
            End Sub)
        Assert.Equal("ffffffc0,Yellow,Yellow,Pink", strColour)
    End Sub
End Class
