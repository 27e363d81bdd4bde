Imports Xunit
Imports ImageStock7Exp

' ImageStock's database routines (IS標準Module1) on the SQLite files through the Jet stand-in:
' the shipped Pat.ipe, a folder's _ISconfig.isb, a missing file, and Image.isd behind the edition gate.
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly D As String = TempDir()
    Private ReadOnly W As 窓1 = ImageStock7Exp.My.MyProject.Forms.窓1
    ' out/ beside tests/: SYSDIR, the parent of the program folder out/System.
    Private ReadOnly OutRoot As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "out"))
    Private ReadOnly Saved() As String = {SYSDIR, PRGDIR, DBDIR, FDIR, FNAME}
    Private ReadOnly Saved窓NO As Integer = W.窓NO

    Public Sub New()
        ' As 初期設定 at the start: paths from SYSDIR, then the layouts from Pat.ipe.
        SYSDIR = OutRoot
        DIR環境SET2()
        W.窓NO = 1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EmptyBKBUFF()
        W.窓NO = Saved窓NO
        SYSDIR = Saved(0) : PRGDIR = Saved(1) : DBDIR = Saved(2) : FDIR = Saved(3) : FNAME = Saved(4)
    End Sub

    <Fact>
    Public Sub PATDT読込LoadsTheThreeLayoutsOfTheMenus()
        PATDT読込()
        Dim sizes() As Integer = {64, 96, 128}
        For p = 1 To 3
            Assert.Equal("□" & sizes(p - 1), DBPNAME(p))
            ' As the menu □64/□96/□128 does: choose the layout and load it into the pane.
            WISENO(1) = p
            W.PatLoad()
            Assert.Equal(3, WDBPC(1))      ' base, picture, file name
            Assert.Equal(1, WDBIC(1))
            Assert.Equal(sizes(p - 1), WDBPDT(1, 1, 5))
            Assert.True(WDBPDT(1, 0, 5) > sizes(p - 1) AndAlso WDBPDT(1, 0, 6) > sizes(p - 1))
            Assert.Equal(3, WDBPDT(1, 2, 2))
        Next
    End Sub

    <Fact>
    Public Sub FolderLayoutSavedToIsbReadsBack()
        PATDT読込()
        WISENO(1) = 2
        W.PatLoad()
        EmptyBKBUFF()
        AddPicture(1, 1, "a.jpg", 1234, "\ISVCatalog\a.ctg")
        AddPicture(2, 2, "it's.jpg", 99, "")
        Dim slots(9, 6) As Integer
        For i = 0 To 9
            For j = 1 To 6
                slots(i, j) = WDBPDT(1, i, j)
            Next
        Next
        ' As Dir構成(isb)保存: the template copied into the folder, then the pane's rows written.
        FDIR = D
        FNAME = "_ISconfig.isb"
        DBCLR_ISB()
        DBADDNEW_ISB(1)

        For i = 0 To 9
            For j = 0 To 6
                WDBPDT(1, i, j) = 0
            Next
        Next
        EmptyBKBUFF()
        DBREAD_ISB(1, 0)
        For i = 0 To 9
            For j = 1 To 6
                Assert.Equal(slots(i, j), WDBPDT(1, i, j))
            Next
        Next
        Assert.Equal(3, WDBPC(1))
        Assert.Equal(2, W.BKBUFF.Rows.Count)
        Assert.Equal("a.jpg", W.BKBUFF(3, 0).Value)
        Assert.Equal(1234, CInt(W.BKBUFF(5, 0).Value))
        Assert.Equal("\ISVCatalog\a.ctg", W.BKBUFF(12, 0).Value)
        Assert.Equal("it's.jpg", W.BKBUFF(3, 1).Value)
        Assert.Equal(3, W.BLKEND)
    End Sub

    <Fact>
    Public Sub MissingDatabaseFileIsAnErrorNotANewFile()
        PRGDIR = D
        Assert.ThrowsAny(Of Exception)(Sub() PATDT読込())
        Assert.False(IO.File.Exists(IO.Path.Combine(D, "Pat.ipe")))
    End Sub

    <Fact>
    Public Sub ImageIsdRoutinesRunBehindTheGate()
        ' PRGMODE >= 2 only; called directly on an Image.isd made here (INO + 14 texts, NEXTSELNO).
        DBDIR = D
        Dim cols As String = ""
        For i = 2 To 15
            cols &= ", D" & i & " TEXT NOT NULL DEFAULT ''"
        Next
        MakeDatabase(IO.Path.Combine(D, "Image.isd"), "CREATE TABLE DATA (INO INTEGER" & cols & ")",
                     "CREATE TABLE NEXTSELNO (SEL INTEGER, S TEXT NOT NULL DEFAULT '')", "INSERT INTO NEXTSELNO VALUES (7, '7')")

        Using New MsgBoxAnswerer                ' the "CNT=0" message
            NEWINOCHK()                         ' DATA empty: NEXTSELNO becomes the single row 1
        End Using
        Assert.Equal(1L, NEWINO())
        NEWINONEXT(1)
        Assert.Equal(2L, NEWINO())

        DBF(4, 1) = "2"
        For i = 2 To 15
            DBF(4, i) = "v" & i
        Next
        DBADDNEW_IMAGE()
        For i = 2 To 15
            DBF(4, i) = ""
        Next
        DBREAD_IMAGE()
        Assert.Equal("v2", DBF(4, 2))
        Assert.Equal("v15", DBF(4, 15))
    End Sub

    ''' <summary>Empties the pane's BKBUFF as 退避BUFF初期設定 means to (under Mono its SelectAll
    ''' selects no rows, so it removes none).</summary>
    Private Sub EmptyBKBUFF()
        W.BKBUFF.Rows.Clear()
        W.BKBUFFC = 0
    End Sub

    ''' <summary>Adds a picture row to the pane's BKBUFF as ISB読込 does.</summary>
    Private Sub AddPicture(ByVal no As Integer, ByVal blk As Integer, ByVal name As String, ByVal size As Long, ByVal ctg As String)
        W.BKBUFF.Rows.Add()
        Dim r As Integer = W.BKBUFFC
        Dim v() As Object = {no, 0, blk, name, "2024/01/02 3:04:05", size, 0, 0, 1, "", "", "", ctg, "", "", "", 0, 0}
        For k = 0 To 17
            W.BKBUFF(k, r).Value = v(k)
        Next
        W.BKBUFFC += 1
    End Sub

    ''' <summary>An empty file is an empty SQLite database; the statements make its tables.</summary>
    Private Sub MakeDatabase(ByVal path As String, ByVal ParamArray sql() As String)
        IO.File.WriteAllBytes(path, New Byte() {})
        Dim c As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path)
        Dim k As OleDb.OleDbCommand = c.CreateCommand()
        c.Open()
        For Each s In sql
            k.CommandText = s
            k.ExecuteNonQuery()
        Next
        c.Close()
        c.Dispose()
    End Sub

End Class
