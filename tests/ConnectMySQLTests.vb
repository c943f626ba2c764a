''' <summary>
''' ConnectMySQL against the test server that tests/run.sh starts.
''' </summary>
Public Class ConnectMySQLTests
    ''' <summary>
    ''' Reads the item names in id order, joined by commas. It returns Nothing whenever the read
    ''' returns Nothing, which covers a failed connection as well as no rows.
    ''' </summary>
    Private Shared Function gfnc_Names(ByVal objCon As ConnectMySQL) As String
        Dim objDtb As DataTable = objCon.gfnc_getDataTable("SELECT name FROM item ORDER BY id")
        If objDtb Is Nothing Then Return Nothing
        Return String.Join(",", objDtb.Rows.Cast(Of DataRow).Select(Function(r) r("name").ToString))
    End Function

    <Fact>
    Public Sub ConnectString_WithOrWithoutPort_Reads_AndOneThatDoesNotParseReadsNothing()
        ' The same login written as user/password@database:server, with the port in brackets or
        ' left out. Without :server the string does not parse, and nothing is read.
        Assert.Equal("apple,pear", gfnc_Names(New ConnectMySQL(CONNECT)))
        Assert.Equal("apple,pear", gfnc_Names(New ConnectMySQL(UID & "/" & PWD & "@" & DBN & ":" & SRV)))
        Assert.Null(gfnc_Names(New ConnectMySQL(UID & "/" & PWD & "@" & DBN)))
    End Sub

    <Fact>
    Public Sub SeparateValues_FiveAndFourValueForms_Read()
        ' Five values give the port; four leave it out and still reach the server.
        Assert.Equal("apple,pear", gfnc_Names(New ConnectMySQL(UID, PWD, DBN, SRV, "3306")))
        Assert.Equal("apple,pear", gfnc_Names(New ConnectMySQL(UID, PWD, DBN, SRV)))
    End Sub

    <Fact>
    Public Sub Properties_AreTrimmedAndFillTheStringAtTheFirstRead()
        ' The values are set one by one with spaces around them, and the connection string is only
        ' built at the first read.
        Dim objCon As New ConnectMySQL()
        objCon.UID = " " & UID & " "
        objCon.PWD = PWD & " "
        objCon.DBN = " " & DBN
        objCon.SRV = SRV
        objCon.PRT = " 3306 "
        Assert.Equal("apple,pear", gfnc_Names(objCon))
    End Sub

    <Fact>
    Public Sub Read_ReturnsTheFirstTable_AndNothingForNoRows()
        Dim objCon As New ConnectMySQL(CONNECT)
        ' Two statements are sent: only the first result comes back. A query with no rows gives
        ' Nothing rather than an empty table.
        Dim objDtb As DataTable = objCon.gfnc_getDataTable("SELECT id, name FROM item WHERE id = 2; SELECT 1")
        Assert.Equal(1, objDtb.Rows.Count)
        Assert.Equal("pear", objDtb.Rows(0)("name"))
        Assert.Null(objCon.gfnc_getDataTable("SELECT * FROM item WHERE id = 0"))
    End Sub

    <Fact>
    Public Sub Transaction_CommitsOnTrue_AndRollsBackOnFalseAfterAFailingStatement()
        Dim objCon As New ConnectMySQL(CONNECT)
        Assert.True(objCon.gfnc_blnBeginTransaction())
        Assert.True(objCon.gfnc_blnExecute("DELETE FROM entry"))
        Assert.True(objCon.gfnc_blnExecute("INSERT INTO entry VALUES (1)"))
        Assert.True(objCon.gfnc_blnEndTransaction(True))

        ' The second insert repeats id 1 and fails. Ending with False rolls back the insert of id
        ' 2 and reports False, leaving only id 1 from the committed transaction.
        Assert.True(objCon.gfnc_blnBeginTransaction())
        Assert.True(objCon.gfnc_blnExecute("INSERT INTO entry VALUES (2)"))
        Assert.False(objCon.gfnc_blnExecute("INSERT INTO entry VALUES (1)"))
        Assert.False(objCon.gfnc_blnEndTransaction(False))

        Dim objDtb As DataTable = objCon.gfnc_getDataTable("SELECT id FROM entry")
        Assert.Equal(1, objDtb.Rows.Count)
        Assert.Equal(1, objDtb.Rows(0)("id"))
    End Sub

    <Fact>
    Public Sub TableNames_ListsTheTables_AndNothingForAnEmptyDatabase()
        ' The table with a backtick in its name is listed too. A database without tables gives
        ' Nothing rather than an empty array.
        Assert.Equal({"entry", "item", "odd`name"}, New ConnectMySQL(CONNECT).gfnc_strTableNames())
        Assert.Null(New ConnectMySQL(UID, PWD, "zvempty", SRV).gfnc_strTableNames())
    End Sub

    <Fact>
    Public Sub FieldNames_OfATableWithABacktickInItsName()
        Assert.Equal({"code", "label"}, New ConnectMySQL(CONNECT).gfnc_strFieldNames("odd`name"))
    End Sub

    <Fact>
    Public Sub ShowError_ShowsACriticalMessageTitledMessageBoxTitle_AndOffIsSilent()
        ' The second constructor value turns ShowError on. gfnc_Drive reads the message back as
        ' title|text, and the failed read still returns Nothing.
        Dim objCon As New ConnectMySQL(CONNECT, True)
        objCon.MessageBoxTitle = "Test Title"
        Dim lstMessage As List(Of String) = gfnc_Drive(Sub() Assert.Null(objCon.gfnc_getDataTable("SELECT * FROM nosuch")))
        Assert.Equal({"Test Title|Table 'zvtest.nosuch' doesn't exist"}, lstMessage)

        objCon.ShowError = False
        Assert.Empty(gfnc_Drive(Sub() Assert.Null(objCon.gfnc_getDataTable("SELECT * FROM nosuch"))))
    End Sub
End Class
