''' <summary>
''' Shared state of the pattern editor and the pattern file routines. The pattern arrays
''' (DBPNAME, DBPUSEF, DBPDT, DBDTA) are fields of IPEMAIN; the routines here read and write
''' those of the running IPEMAIN, on the file FDIR\FNAME.
''' </summary>
Module IPE標準Module1

    Public SYSF As Integer
    Public PRGDIR As String

    Public FDIR As String
    Public FNAME As String
    Public FMODE As Integer

    Public MSBTN As Integer
    Public MSX As Integer
    Public MSY As Integer
    Public MSXOLD As Integer
    Public MSYOLD As Integer
    Public DRGKEY As Integer
    Public MSMF As Integer

    Public 登録F As Integer

    ''' <summary>
    ''' Loads PATNAME of FDIR\FNAME into IPEMAIN.DBPNAME and DBPUSEF, keyed by column 0.
    ''' </summary>
    Public Sub DBREAD_PATNAME()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row1 As DataRow

        command.CommandText = "Select * FROM PATNAME"
        ADP.Fill(dataTable1)

        For Each row1 In dataTable1.Rows
            IPEMAIN.DBPNAME(row1(0)) = row1(1)
            IPEMAIN.DBPUSEF(row1(0)) = row1(2)
        Next

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
    End Sub

    ''' <summary>
    ''' Loads PATDATA of FDIR\FNAME keyed by column 0. Columns 2 and 3 go to DBPDT fields 0 and 1,
    ''' column 4 to DBDTA, and columns 5..9 to fields 2..6. Column 1 (the pattern) is not stored.
    ''' </summary>
    Public Sub DBREAD_PATDATA()
        Dim WX As Integer

        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim ADP As OleDb.OleDbDataAdapter
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        ADP = New OleDb.OleDbDataAdapter(command)
        Dim dataTable1 As New DataTable
        Dim row As DataRow

        command.CommandText = "Select * FROM PATDATA"
        ADP.Fill(dataTable1)

        For Each row In dataTable1.Rows
            WX = row(0)
            IPEMAIN.DBPDT(WX, 0) = row(2)
            IPEMAIN.DBPDT(WX, 1) = row(3)
            IPEMAIN.DBDTA(WX) = row(4)
            IPEMAIN.DBPDT(WX, 2) = row(5)
            IPEMAIN.DBPDT(WX, 3) = row(6)
            IPEMAIN.DBPDT(WX, 4) = row(7)
            IPEMAIN.DBPDT(WX, 5) = row(8)
            IPEMAIN.DBPDT(WX, 6) = row(9)
        Next

        dataTable1.Dispose()
        ADP.Dispose()
        command.Dispose()
        connection.Dispose()
    End Sub

    ''' <summary>
    ''' Empties table TBL of FDIR\FNAME.
    ''' </summary>
    Private Sub DBCLR(TBL As String)
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()

        command.CommandText = "DELETE FROM " & TBL

        connection.Open()
        command.ExecuteNonQuery()
        connection.Close()

        command.Dispose()
        connection.Dispose()
    End Sub

    Public Sub DBCLR_PATNAME()
        DBCLR("PATNAME")
    End Sub

    Public Sub DBCLR_PATDATA()
        DBCLR("PATDATA")
    End Sub

    ''' <summary>
    ''' Writes the 200 slots (id, name, use flag) into PATNAME of FDIR\FNAME. A name never set is
    ''' written as "".
    ''' </summary>
    Public Sub DBADDNEW_PATNAME()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        Dim W1 As Integer

        connection.Open()

        command.CommandText = "INSERT INTO PATNAME VALUES (?, ?, ?)"
        For W1 = 1 To 200
            command.Parameters.Clear()
            command.Parameters.AddWithValue("?", W1)
            command.Parameters.AddWithValue("?", "" & IPEMAIN.DBPNAME(W1))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPUSEF(W1))
            command.ExecuteNonQuery()
        Next

        connection.Close()

        command.Dispose()
        connection.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the 2000 item rows into PATDATA of FDIR\FNAME: id K, its pattern (K-1)\10+1, then
    ''' DBPDT fields 0 and 1, DBDTA and DBPDT fields 2..6, the order DBREAD_PATDATA reads.
    ''' </summary>
    Public Sub DBADDNEW_PATDATA()
        Dim connection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FDIR & "\" & FNAME)
        Dim command As OleDb.OleDbCommand = connection.CreateCommand()
        Dim K As Integer

        connection.Open()

        command.CommandText = "INSERT INTO PATDATA VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        For K = 1 To 2000
            command.Parameters.Clear()
            command.Parameters.AddWithValue("?", K)
            command.Parameters.AddWithValue("?", (K - 1) \ 10 + 1)
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 0))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 1))
            command.Parameters.AddWithValue("?", "" & IPEMAIN.DBDTA(K))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 2))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 3))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 4))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 5))
            command.Parameters.AddWithValue("?", IPEMAIN.DBPDT(K, 6))
            command.ExecuteNonQuery()
        Next

        connection.Close()

        command.Dispose()
        connection.Dispose()
    End Sub

End Module
