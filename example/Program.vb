''' <summary>
''' Example caller: logs in through the library's dialog (prefilled from the last login), prints each
''' table with its field names and, given an SQL statement as its argument, the rows it reads.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Dim objCon As New ConnectMySQL(True)
        objCon.gsub_Login(True)

        Dim strTables() As String = objCon.gfnc_strTableNames()
        If strTables IsNot Nothing Then
            For Each strTable As String In strTables
                Console.WriteLine(strTable & ": " & String.Join(", ", objCon.gfnc_strFieldNames(strTable)))
            Next
        End If

        If args.Length > 0 Then
            Dim objDtb As DataTable = objCon.gfnc_getDataTable(args(0))
            If objDtb IsNot Nothing Then
                For Each objRow As DataRow In objDtb.Rows
                    Console.WriteLine(String.Join(vbTab, objRow.ItemArray))
                Next
            End If
        End If
    End Sub
End Module
