' Wraps a MySQL connection behind a connection-string template whose [PRT], [SRV], [DBN], [UID]
' and [PWD] placeholders are filled once, from a constructor, the login dialog or the write-only
' properties. Connection text can also come in the compact form UID/PWD@DBN:SRV(PRT), which the
' split function turns into a five-element array. Queries and schema listings each open and close
' their own connection. The transaction methods share one connection, transaction and command, and
' must run as begin, then execute any number of times, then end. Every error is caught and
' reported only through return values, plus a message box when ShowError is on.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports edtRegistryD.ZenvaVex.Registry

Public Class ConnectMySQL
    Private m_strDBN As String = "" ' Database Name
    Private m_strUID As String = "" ' User ID
    Private m_strPWD As String = "" ' Password
    Private m_strSRV As String = "" ' Server
    Private m_strPRT As String = "3306" '  Port Number
    Private m_blnShowError As Boolean = False
    Private m_strMessageTitle As String = "MySQL System Error Message"

    Private Const m_strConnectTemplate As String = "Port=[PRT];server=[SRV];Database=[DBN];Uid=[UID];Pwd=[PWD];"
    ''' <summary>
    ''' Starts as the raw template and every fill works on this field by plain text substitution, so
    ''' once a placeholder is replaced it is gone and the first fill fixes the values used by all
    ''' later connections.
    ''' </summary>
    Private m_strConnectString As String = m_strConnectTemplate

    Private m_objCon As MySqlConnection
    Private m_objCmd As MySqlCommand
    Private m_objTra As MySqlTransaction

    Public intSize As Integer
    Public strColumnName As String
    Public objValue As Object

    ''' <summary>
    ''' Prefills the dialog with the current values in the same format the split function reads,
    ''' then rebuilds the connection string from what the dialog returns; after ログイン it starts
    ''' again from the template, so an earlier fill does not hide the values typed.
    ''' </summary>
    Public Sub gsub_Login(Optional blnRegistry As Boolean = False)
        Dim str As String
        Dim strData() As String

        ' With blnRegistry the stored server, database, user and port replace the current fields
        ' before the prefill is built.
        If blnRegistry = True Then
            Dim wRegistry As New edtRegistryD
            m_strSRV = wRegistry.gfnc_strRegistry("ConnectMySQL", "SRV", False)
            m_strDBN = wRegistry.gfnc_strRegistry("ConnectMySQL", "DBN", False)
            m_strUID = wRegistry.gfnc_strRegistry("ConnectMySQL", "UID", False)
            ' The password is not taken from the registry; a fixed literal fills that part of the
            ' prefill instead.
            m_strPWD = "ダミー"
            m_strPRT = wRegistry.gfnc_strRegistry("ConnectMySQL", "PRT", False)
        End If

        frmLogin.ConnectString = m_strUID & "/" & m_strPWD & "@" & m_strDBN & ":" & m_strSRV & "(" & m_strPRT & ")"
        ' The default instance keeps the result of its last showing: clear it, so ｷｬﾝｾﾙ is not read as ログイン.
        frmLogin.DialogResult = DialogResult.None
        If frmLogin.ShowDialog() = DialogResult.OK Then m_strConnectString = m_strConnectTemplate
        ' On ｷｬﾝｾﾙ the field keeps its earlier fill, whose placeholders are already gone, so the
        ' Replace calls below change nothing and the previous connection stays; only when no fill
        ' has happened yet are the dialog's returned values used.
        str = m_strConnectString
        strData = ffnc_strConnectStringSplit(frmLogin.ConnectString)

        str = str.Replace("[SRV]", strData(3))
        str = str.Replace("[DBN]", strData(2))
        str = str.Replace("[UID]", strData(0))
        str = str.Replace("[PWD]", strData(1))
        str = str.Replace("[PRT]", strData(4))
        m_strConnectString = str
    End Sub

    ''' <summary>
    ''' Leaves the connection string as the raw template, so the values must come from the
    ''' properties or gsub_Login before connecting.
    ''' </summary>
    Public Sub New(Optional ByVal blnShowError As Boolean = False)
        m_blnShowError = blnShowError
    End Sub
    ''' <summary>
    ''' Takes the compact form; for example "app/pw@sales:db1" gives server db1, database sales,
    ''' user app, password pw and port 3306 because no parenthesis is present. Text the split cannot
    ''' parse yields five empty strings, so every placeholder is replaced by nothing.
    ''' </summary>
    Public Sub New(ByVal strConnectString As String, Optional ByVal blnShowError As Boolean = False)
        Dim str As String
        Dim strData() As String

        str = m_strConnectString
        strData = ffnc_strConnectStringSplit(strConnectString)

        str = str.Replace("[SRV]", strData(3))
        str = str.Replace("[DBN]", strData(2))
        str = str.Replace("[UID]", strData(0))
        str = str.Replace("[PWD]", strData(1))
        str = str.Replace("[PRT]", strData(4))
        m_strConnectString = str

        m_blnShowError = blnShowError
    End Sub

    ''' <summary>
    ''' Fills the template directly from separate values, without the trimming that the properties
    ''' apply.
    ''' </summary>
    Public Sub New(ByVal strUID As String, ByVal strPWD As String, ByVal strDBN As String, ByVal strSRV As String, ByVal strPRT As String, Optional ByVal blnShowError As Boolean = False)
        Dim str As String

        str = m_strConnectString
        str = str.Replace("[SRV]", strSRV)
        str = str.Replace("[DBN]", strDBN)
        str = str.Replace("[UID]", strUID)
        str = str.Replace("[PWD]", strPWD)
        str = str.Replace("[PRT]", strPRT)
        m_strConnectString = str

        m_blnShowError = blnShowError
    End Sub

    ''' <summary>
    ''' Same as the five-value constructor, but the port is fixed at 3306.
    ''' </summary>
    Public Sub New(ByVal strUID As String, ByVal strPWD As String, ByVal strDBN As String, ByVal strSRV As String, Optional ByVal blnShowError As Boolean = False)
        Dim str As String

        str = m_strConnectString
        str = str.Replace("[SRV]", strSRV)
        str = str.Replace("[DBN]", strDBN)
        str = str.Replace("[UID]", strUID)
        str = str.Replace("[PWD]", strPWD)
        str = str.Replace("[PRT]", "3306")
        m_strConnectString = str

        m_blnShowError = blnShowError
    End Sub

    ''' <summary>
    ''' Substitutes the field values only where placeholders remain; after any earlier fill the
    ''' string comes back unchanged, so values set later through the properties do not reach it.
    ''' </summary>
    Private Sub msub_setConnection()
        Dim str As String
        str = m_strConnectString
        str = str.Replace("[SRV]", m_strSRV)
        str = str.Replace("[DBN]", m_strDBN)
        str = str.Replace("[UID]", m_strUID)
        str = str.Replace("[PWD]", m_strPWD)
        str = str.Replace("[PRT]", m_strPRT)
        m_strConnectString = str
    End Sub

    ''' <summary>
    ''' Runs a query on a fresh connection and returns its first result table. Nothing is returned
    ''' both when the query yields no rows and when any step fails, so the result alone cannot tell
    ''' the two apart.
    ''' </summary>
    Public Function gfnc_getDataTable(ByVal strSQL As String) As DataTable
        Dim objDat As MySqlDataAdapter
        Dim objCmd As MySqlCommand
        Dim objCon As MySqlConnection
        Dim objDst As New DataSet
        Dim objDtb As New DataTable

        Try
            msub_setConnection()
            objCon = New MySqlConnection(m_strConnectString)
            objCon.Open()
            ' The inner Try blocks keep a failing command or fill from skipping the Close below;
            ' only a failure in building or opening the connection goes straight to the outer
            ' handler.
            Try
                objCmd = New MySqlCommand(strSQL, objCon)
                objDat = New MySqlDataAdapter(objCmd)
                Try
                    objDat.Fill(objDst)
                    If objDst.Tables(0).Rows.Count > 0 Then
                        objDtb = objDst.Tables(0)
                    Else
                        objDtb = Nothing
                    End If
                Catch ex As Exception
                    msub_ShowMessage(ex)
                    objDtb = Nothing
                End Try
            Catch ex As Exception
                msub_ShowMessage(ex)
                objDtb = Nothing
            End Try

            objCon.Close()
        Catch ex As Exception
            msub_ShowMessage(ex)
            objDtb = Nothing
        End Try

        Return objDtb
    End Function

    ''' <summary>
    ''' Opens the connection shared with gfnc_blnExecute and gfnc_blnEndTransaction, starts a
    ''' transaction on it and prepares one reusable command bound to that transaction; the result is
    ''' True only when all three steps succeed.
    ''' </summary>
    Public Function gfnc_blnBeginTransaction() As Boolean
        gfnc_blnBeginTransaction = False
        Try
            msub_setConnection()
            m_objCon = New MySqlConnection(m_strConnectString)
            Try
                m_objCon.Open()
                Try
                    m_objTra = m_objCon.BeginTransaction()
                    Try
                        m_objCmd = New MySqlCommand("", m_objCon)
                        m_objCmd.Transaction = m_objTra
                        gfnc_blnBeginTransaction = True
                    Catch ex As Exception
                        msub_ShowMessage(ex)
                        'return value is False
                    End Try
                Catch ex As Exception
                    msub_ShowMessage(ex)
                    ' Opening worked but the transaction did not start, so the connection is
                    ' closed before returning False.
                    m_objCon.Close()
                    'return value is False
                End Try
            Catch ex As Exception
                msub_ShowMessage(ex)
                'return value is False
            End Try
        Catch ex As Exception
            msub_ShowMessage(ex)
            'return value is False
        End Try
    End Function

    ''' <summary>
    ''' Sets the text of the shared command and runs it inside the open transaction. It returns True
    ''' only when the statement runs and otherwise falls through to the default False, including
    ''' when no transaction was begun and the command is Nothing.
    ''' </summary>
    Public Function gfnc_blnExecute(ByVal strSQL As String) As Boolean
        Try
            m_objCmd.CommandText = strSQL
            Try
                m_objCmd.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                msub_ShowMessage(ex)
            End Try
        Catch ex As Exception
            msub_ShowMessage(ex)
        End Try
    End Function

    ''' <summary>
    ''' Commits when blnSuccess is True and rolls back otherwise, then closes the shared connection;
    ''' the result is True only for a completed commit, so a successful rollback also returns False.
    ''' </summary>
    Public Function gfnc_blnEndTransaction(ByVal blnSuccess As Boolean) As Boolean
        gfnc_blnEndTransaction = False
        Try
            If blnSuccess = True Then
                m_objTra.Commit()
                gfnc_blnEndTransaction = True
            Else
                m_objTra.Rollback()
            End If

            ' The command was created on m_objCon, so both lines close the same connection, and
            ' closing an already closed connection does nothing.
            m_objCmd.Connection.Close()
            m_objCon.Close()
        Catch ex As Exception
            msub_ShowMessage(ex)
            ' Whatever failed, the shared connection is closed when it exists, so it is not left
            ' open after a failed commit or rollback.
            If m_objCon IsNot Nothing Then m_objCon.Close()
            'return value is False
        End Try
    End Function

    ''' <summary>
    ''' All error handlers route through here; with ShowError off the exception is dropped and only
    ''' the method's return value shows the failure.
    ''' </summary>
    Private Sub msub_ShowMessage(ByVal ex As Exception)
        If m_blnShowError = True Then
            MsgBox(ex.Message, MsgBoxStyle.Critical, m_strMessageTitle)
        End If
    End Sub

    ''' <summary>
    ''' Values are trimmed, so surrounding spaces from a form field do not reach the connection
    ''' string; they take effect only while the template still holds its placeholders.
    ''' </summary>
    Public WriteOnly Property DBN() As String
        Set(ByVal Value As String)
            m_strDBN = Value.Trim
        End Set
    End Property

    Public WriteOnly Property SRV() As String
        Set(ByVal Value As String)
            m_strSRV = Value.Trim
        End Set
    End Property

    Public WriteOnly Property PRT() As String
        Set(ByVal Value As String)
            m_strPRT = Value.Trim
        End Set
    End Property

    Public WriteOnly Property UID() As String
        Set(ByVal Value As String)
            m_strUID = Value.Trim
        End Set
    End Property

    Public WriteOnly Property PWD() As String
        Set(ByVal Value As String)
            m_strPWD = Value.Trim
        End Set
    End Property

    Public WriteOnly Property ShowError() As Boolean
        Set(ByVal Value As Boolean)
            m_blnShowError = Value
        End Set
    End Property

    Public WriteOnly Property MessageBoxTitle() As String
        Set(ByVal Value As String)
            m_strMessageTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Peels the compact form from the right: the part after "(" is the port, then ":" splits off
    ''' the server, "@" the database and "/" the password from the user. For
    ''' "app/pw@sales:db1(3307)" this gives port 3307, server db1, database sales, password pw and
    ''' user app, returned in index order UID, PWD, DBN, SRV, PRT.
    ''' </summary>
    Friend Function ffnc_strConnectStringSplit(ByVal strConnectString As String) As String()
        Dim strData(4) As String
        Dim strBuf() As String

        strBuf = strConnectString.Split("("c)
        Try
            ' No parenthesis, or more than one, falls back to port 3306, and the rest is parsed
            ' from the text before the first "(".
            If strBuf.Length = 2 Then
                strData(4) = strBuf(1).Replace(")", "")
            Else
                strData(4) = "3306"
            End If
            strBuf = strBuf(0).Split(":"c)
            strData(3) = strBuf(1).Trim
            strBuf = strBuf(0).Split("@"c)
            strData(2) = strBuf(1).Trim
            strBuf = strBuf(0).Split("/"c)

            strData(1) = strBuf(1).Trim
            strData(0) = strBuf(0).Trim
        Catch ex As Exception
            strData(0) = ""
            strData(1) = ""
            strData(2) = ""
            strData(3) = ""
            strData(4) = ""
        End Try

        Return strData
    End Function

    ''' <summary>
    ''' Lists table names from the first column of SHOW TABLES. It uses the connection string as it
    ''' stands, without calling msub_setConnection, and returns Nothing when there are no tables or
    ''' any step fails.
    ''' </summary>
    Public Function gfnc_strTableNames() As String()
        Dim objDat As MySqlDataAdapter
        Dim objCmd As MySqlCommand
        Dim objCon As MySqlConnection
        Dim objDst As New DataSet
        Dim intCnt As Integer
        Dim strReturn() As String = Nothing

        Try
            objCon = New MySqlConnection(m_strConnectString)
            objCon.Open()
            Try
                objCmd = New MySqlCommand("SHOW TABLES", objCon)
                objDat = New MySqlDataAdapter(objCmd)
                Try
                    objDat.Fill(objDst)
                    If objDst.Tables(0).Rows.Count > 0 Then
                        For intCnt = 0 To objDst.Tables(0).Rows.Count - 1
                            ' The array grows by one slot per row and keeps the names already
                            ' stored.
                            ReDim Preserve strReturn(intCnt)
                            strReturn(intCnt) = objDst.Tables(0).Rows(intCnt).Item(0).ToString.Trim
                        Next
                    End If
                Catch ex As Exception
                    msub_ShowMessage(ex)
                End Try
            Catch ex As Exception
                msub_ShowMessage(ex)
            End Try

            objCon.Close()
        Catch ex As Exception
            msub_ShowMessage(ex)
        End Try

        Return strReturn
    End Function

    ''' <summary>
    ''' Lists a table's column names from the first column of SHOW COLUMNS, returning Nothing on no
    ''' rows or failure, as gfnc_strTableNames does.
    ''' </summary>
    Public Function gfnc_strFieldNames(ByVal strTableName As String) As String()
        Dim objDat As MySqlDataAdapter
        Dim objCmd As MySqlCommand
        Dim objCon As MySqlConnection
        Dim objDst As New DataSet
        Dim intCnt As Integer
        Dim strReturn() As String = Nothing

        Try
            objCon = New MySqlConnection(m_strConnectString)
            objCon.Open()
            Try
                ' Doubling each backtick keeps the name inside the quoted identifier; for example
                ' a`b becomes `a``b`.
                objCmd = New MySqlCommand("SHOW COLUMNS FROM `" & Replace(strTableName, "`", "``") & "`", objCon)
                objDat = New MySqlDataAdapter(objCmd)
                Try
                    objDat.Fill(objDst)
                    If objDst.Tables(0).Rows.Count > 0 Then
                        For intCnt = 0 To objDst.Tables(0).Rows.Count - 1
                            ReDim Preserve strReturn(intCnt)
                            strReturn(intCnt) = objDst.Tables(0).Rows(intCnt).Item(0).ToString.Trim
                        Next
                    End If
                Catch ex As Exception
                    msub_ShowMessage(ex)
                End Try
            Catch ex As Exception
                msub_ShowMessage(ex)
            End Try

            objCon.Close()
        Catch ex As Exception
            msub_ShowMessage(ex)
        End Try

        Return strReturn
    End Function

End Class
