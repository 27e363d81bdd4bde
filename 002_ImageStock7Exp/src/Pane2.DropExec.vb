' Stages grid rows for drops on a second image-list form. Rows from the BUFF grid, or files
' dropped from outside or from the first window, are collected into the BKBUFF grid. The remaining
' rows are packed, and BKBUFFtoBUFF復帰 appends the staged rows back so they land at the drop point.
' For copies and moves between folders, the image files and their .ctg catalog files are copied on
' disk, and the row's name, catalog path and folder index columns are rewritten. The DROPEX entry
' points pick a staging path from MDRAG, DRGNO and 窓NO, and each staging branch ends with pack,
' restore and renumber; after a cross-window move they also rebuild 窓1's grid. DROPEX2BK imports
' dropped files through the Catalog form, registering each under a new image number.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO

Partial Public Class 窓2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stages the CNT selected rows of BUFF into BKBUFF in selection order. The destination folder
    ''' index comes from column 16 of the drop row, found through BBTBL at BADR1+SELNC, or of the
    ''' last row when SELNC is negative. MODE 0 zeroes the source row and, across folders, deletes
    ''' the source files; MODE above 0 copies under a name that does not collide. BKBUFFC is the
    ''' shared next free BKBUFF row and advances once per item.
    ''' </summary>
    Public Sub 自SELtoBKBUF(ByVal CNT As Integer, ByVal MODE As Integer)

        ' ERR1 reports the error and resumes at the next statement, so one failing item does not
        ' stop the loop. The copy steps switch to ERR2 and ERR3 so that image and catalog failures
        ' are reported separately.
        On Error GoTo ERR1
        Dim CPFDIR1 As String
        Dim CPFDIR As String
        Dim CPCATNAME As String = ""
        Dim ZEXT As String

        Dim iret As Integer
        Dim chk As Integer


        Dim II As Integer
        Dim i As Integer
        Dim J2 As Integer
        Dim J3 As Integer
        Dim J4 As Integer
        Dim J5 As Integer
        Dim J6 As Integer

        Dim FDT As String

        Dim m_cbrf As String

        '''Rename対象capion
        Dim fdt_cbrf01 As String
        Dim CPERR As Integer

        For i = 0 To CNT - 1

            BKBUFF.Rows.Add()
            BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString 'ヘッダーへの行番号の表示

            ' C08 holds each row's selection order, so item i is the row whose C08 is i+1, not the
            ' i-th row of the grid.
            For J2 = 0 To BUFF.Rows.Count - 1
                If BUFF("C08", J2).Value = i + 1 Then
                    Exit For
                End If
            Next

            ' Column 17 is the source folder index into ListBox4, and column 3 is the file name.
            J3 = BUFF(17, J2).Value
            FDT = BUFF(3, J2).Value
            CPFDIR1 = ListBox4.Items(J3)

            If SELNC(窓NO) < 0 Then

                J5 = BUFF(16, BUFF.Rows.Count - 1).Value
                J4 = J5
            Else
                J4 = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value
                J5 = BUFF(16, J4).Value
            End If

            ' Within one folder a move needs only the row transfer; a copy must duplicate both the
            ' image and its catalog.
            If J3 = J5 Then
                '同一フォルダ内COPY
                For J6 = 0 To 17
                    BKBUFF(J6, BKBUFFC).Value = BUFF(J6, J2).Value
                    If MODE = 0 Then
                        BUFF(J6, J2).Value = 0
                    End If
                Next
                If MODE > 0 Then 'COPYMODEならNEWCOPY

                    FDIR = ListBox4.Items(J3)
                    FNAME = BKBUFF(3, BKBUFFC).Value

                    iret = FNAMECHK(FDIR, FNAME)

                    If iret > 0 Then
                        FNAME = NEWFNAME(FDIR, BKBUFF(3, BKBUFFC).Value)
                    End If

                    ' Splits off a four-character extension: FNAME "abc.jpg" gives ZEXT "abc" and
                    ' CPCATNAME ".jpg", and FDT gives the stem used to find the source .ctg.
                    ZEXT = Strings.Left(FNAME, Len(FNAME) - 4)
                    CPCATNAME = Strings.Right(FNAME, 4)
                    CPFDIR = Strings.Left(FDT, Len(FDT) - 4)

                    On Error GoTo ERR2

                    '連番付でcopy
                    FileCopy(FDIR + "\" + FDT, FDIR + "\" + FNAME)

                    On Error GoTo ERR3

                    ' A plain folder (no ISVCatalog) keeps its catalog in the work folder.
                    Dim TOCTG As String = "\ISVCatalog"
                    ' Dir returns the folder name only when the ISVCatalog subfolder exists; TOCTG
                    ' keeps the location actually used so column 12 points at the new catalog.
                    If Dir(FDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                        FileCopy(FDIR + "\ISVCatalog\" & CPFDIR & ".ctg", FDIR & "\ISVCatalog\" & ZEXT & ".ctg")
                    Else
                        TOCTG = WORKDIR(窓NO)
                        FileCopy(TOCTG & "\" & CPFDIR & ".ctg", TOCTG & "\" & ZEXT & ".ctg")
                    End If
                    On Error GoTo ERR1

                    BKBUFF(2, BKBUFFC).Value = BKBUFF(2, BKBUFFC).Value + 20000 'na
                    BKBUFF(3, BKBUFFC).Value = FNAME 'fdt
                    BKBUFF(12, BKBUFFC).Value = TOCTG & "\" & ZEXT & ".ctg"

                End If
            Else
                'DIFFフォルダCOPY
                'DIFFフォルダCOPY

                For J6 = 0 To 17
                    BKBUFF(J6, BKBUFFC).Value = BUFF(J6, J2).Value
                    If MODE = 0 Then
                        BUFF(J6, J2).Value = 0
                    End If
                    ' For a copy the source row keeps its data and only column 8 is cleared.
                    ' Because that happens on the first pass (J6 = 0), the staged copy also
                    ' receives 0 in column 8.
                    If MODE > 0 Then
                        BUFF(8, J2).Value = 0
                    End If
                Next

                FDIR = ListBox4.Items(J5)
                FNAME = BKBUFF(3, BKBUFFC).Value

                iret = FNAMECHK(FDIR, FNAME)

                If iret > 0 Then
                    FNAME = NEWFNAME(FDIR, BKBUFF(3, BKBUFFC).Value)
                End If

                ZEXT = Strings.Left(FNAME, Len(FNAME) - 4)
                CPCATNAME = Strings.Right(FNAME, 4)
                CPFDIR = Strings.Left(FDT, Len(FDT) - 4)

                ' CPERR is reset for each item and set to 1 by ERR2, so a failed image copy blocks
                ' the deletes below for that item only.
                CPERR = 0
                On Error GoTo ERR2

                FileCopy(CPFDIR1 & "\" & FDT, FDIR & "\" & FNAME)
                On Error GoTo ERR3

                FileCopy(CPFDIR1 & "\ISVCatalog\" & CPFDIR & ".ctg", FDIR & "\ISVCatalog\" & ZEXT & ".ctg")
                On Error GoTo ERR1

                BKBUFF(2, BKBUFFC).Value = BKBUFF(2, BKBUFFC).Value + 20000 'na
                BKBUFF(3, BKBUFFC).Value = FNAME 'fdt
                ' Unlike the same-folder branch, the catalog path is stored starting at
                ' \ISVCatalog. Columns 16 and 17 both take the destination index, so the row now
                ' belongs to the target folder.
                BKBUFF(12, BKBUFFC).Value = "\ISVCatalog\" & ZEXT & ".ctg"

                BKBUFF(16, BKBUFFC).Value = J5 'na
                BKBUFF(17, BKBUFFC).Value = J5 'na

                ' When FileCHK returns more than 4, column 13 holds a reference path. A leading
                ' backslash means it is relative to the source folder, so it is first made
                ' absolute, then made relative again if it lies under the destination. Example:
                ' "\sub\x" from C:\A becomes C:\A\sub\x, and with FDIR C:\A it returns to
                ' "\sub\x".
                chk = FileCHK(FNAME)
                If chk > 4 Then
                    m_cbrf = BKBUFF(13, BKBUFFC).Value

                    If Strings.Left(m_cbrf, 1) = "\" Then
                        m_cbrf = CPFDIR1 + m_cbrf
                    End If

                    If FDIR = Strings.Left(m_cbrf, Len(FDIR)) Then
                        fdt_cbrf01 = Strings.Right(m_cbrf, Len(m_cbrf) - Len(FDIR))
                        m_cbrf = fdt_cbrf01
                    End If

                    BKBUFF(13, BKBUFFC).Value = m_cbrf

                End If


                ' Move is copy then delete. The source image and catalog are deleted only when
                ' the image copy succeeded.
                If MODE = 0 And CPERR = 0 Then
                    Kill(CPFDIR1 & "\" & FDT) 'na
                    Kill(CPFDIR1 & "\ISVCatalog\" & CPFDIR & ".ctg") 'na
                End If

            End If

            ' The source row's highlight is reset whatever the mode or copy outcome.
            For II = 0 To 17

                BUFF(II, J2).Style.BackColor = Drawing.Color.White

            Next

            BKBUFFC = BKBUFFC + 1
        Next

        Exit Sub

ERR1:
        MsgBox("[自SELtoBKBUF]ERR")
        Resume Next
ERR2:
        CPERR = 1
        MsgBox("[自SELtoBKBUF]ImageCOPYERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
ERR3:
        MsgBox("[自SELtoBKBUF]CtgCOPYERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Moves the unselected rows from the drop position onward into BKBUFF behind the staged items,
    ''' so restoring places the dropped rows at SNO. With MDIRF above 0, every staged row is first
    ''' given the drop row's folder index. With BLKINF = 1, the start moves back to the first row
    ''' sharing the drop row's C02 value, so rows with that value stay together.
    ''' </summary>
    Public Sub 自SELAFTERtoBKBUF()

        Dim SNO As Integer
        Dim J As Integer
        Dim J2 As Integer
        Dim J3 As Integer
        Dim J5 As Integer
        Dim J6 As Integer

        SNO = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value

        If MDIRF > 0 Then

            J6 = BUFF(16, SNO).Value

            For J5 = 0 To BKBUFF.Rows.Count - 1
                BKBUFF(16, J5).Value = J6
                BKBUFF(17, J5).Value = J6
            Next

        End If

        If BLKINF = 1 Then

            J = BUFF.Item("C02", SNO).Value

            For J2 = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C02", J2).Value = J Then
                    Exit For
                End If
            Next

            SNO = J2

        End If

        For J3 = SNO To BUFF.Rows.Count - 1
            ' C00 above 0 marks an occupied row and C08 = 0 an unselected one; selected rows are
            ' left for the selection pass.
            If BUFF("C00", J3).Value > 0 And BUFF("C08", J3).Value = 0 Then

                BKBUFF.Rows.Add()
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString 'ヘッダーへの行番号の表示

                For J5 = 0 To 17
                    BKBUFF(J5, BKBUFFC).Value = BUFF(J5, J3).Value
                    BUFF(J5, J3).Value = 0
                Next

                BKBUFFC = BKBUFFC + 1

            End If
        Next

    End Sub

    ''' <summary>
    ''' Stages every occupied, unselected row and zeroes it in BUFF. On 窓1 after a move, this lets
    ''' the grid be rebuilt without the rows still marked selected.
    ''' </summary>
    Public Sub 自SelAllToBKBUF()
        Dim J2 As Integer
        Dim J5 As Integer

        For J2 = 0 To BUFF.Rows.Count - 1
            If BUFF("C00", J2).Value > 0 And BUFF("C08", J2).Value = 0 Then

                BKBUFF.Rows.Add()
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString 'ヘッダーへの行番号の表示

                For J5 = 0 To 17
                    BKBUFF(J5, BKBUFFC).Value = BUFF(J5, J2).Value
                    BUFF(J5, J2).Value = 0
                Next

                BKBUFFC = BKBUFFC + 1

            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends staged rows after the leading run of occupied BUFF rows. J2 ends at the first row
    ''' whose C00 is 0, at Rows.Count when all rows are occupied, and stays 0 for an empty grid.
    ''' Example: with 5 rows and the first 3 occupied, J2 = 3 and IMGCNT = 3; two staged rows fill
    ''' rows 3 and 4, and a third adds row 5.
    ''' </summary>
    Public Sub BKBUFFtoBUFF復帰()
        Dim J2 As Integer
        Dim J3 As Integer
        Dim J4 As Integer
        Dim J5 As Integer
        J3 = 0
        J4 = 0
        If BUFF.Rows.Count > 0 Then


            IMGCNT = 0

            For J2 = 0 To BUFF.Rows.Count - 1
                If BUFF("C00", J2).Value = 0 Then
                    Exit For
                Else
                    IMGCNT = IMGCNT + 1
                End If
            Next

        End If

        For J4 = 0 To BKBUFF.Rows.Count - 1
            ' Only staged rows with nonzero columns 0 and 5 are restored, so zeroed rows are
            ' skipped; column 8 is cleared so restored rows come back unselected.
            If BKBUFF(0, J4).Value <> 0 And BKBUFF(5, J4).Value <> 0 Then

                If J3 + J2 > BUFF.Rows.Count - 1 Then
                    BUFF.Rows.Add()
                    BUFF.Rows(J2 + J3).HeaderCell.Value = (J2 + J3).ToString 'ヘッダーへの行番号の表示
                End If


                For J5 = 0 To 17
                    BUFF(J5, J2 + J3).Value = BKBUFF(J5, J4).Value
                Next
                BUFF(8, J2 + J3).Value = 0
                J3 = J3 + 1
                IMGCNT = IMGCNT + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' MDRAG 0 stages files dropped from outside through PDTtoBKBUF. MDRAG 1 is a drag from a
    ''' window, handled as internal when DRGNO equals 窓NO. A nonzero PTYP also stages the rows after
    ''' the drop point, so the drop is inserted rather than appended.
    ''' </summary>
    Public Sub DROPEX1(ByVal PTYP As Integer, ByVal FDT() As String)

        On Error GoTo ERR1

        退避BUFF初期設定()

        If MDRAG = 0 Then

            PDTtoBKBUF(FDT, 0)
            If PTYP <> 0 Then
                自SELAFTERtoBKBUF()
            End If
            BUFF前詰()
            BKBUFFtoBUFF復帰()

            BUFFRENUM(0)

        End If

        ' A drag from the other window over the same folder path is handled as internal by setting
        ' DRGNO to this window, and the cross-window blocks below then skip.
        If MDRAG = 1 And DRGNO <> 窓NO And FileListBox1.Path = 窓1.FileListBox1.Path Then

            DRGNO = 窓NO

        End If

        If MDRAG = 1 And DRGNO = 窓NO Then

            If PTYP = 0 Then
                自SELtoBKBUF(INSEL, WMDCOPY)
            Else
                自SELtoBKBUF(INSEL, WMDCOPY)
                自SELAFTERtoBKBUF()
            End If

            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(0)

        End If

        If MDRAG = 1 And DRGNO <> 窓NO Then

            Dim MODEJ As Integer

            MODEJ = 1
            If DIRF(窓NO) < 2 Then
                MODEJ = 0
            End If

            If PTYP = 0 Then
                他SELtoBKBUF(窓1.INSEL, MODEJ, 2)
            Else
                他SELtoBKBUF(窓1.INSEL, MODEJ, 2)
                自SELAFTERtoBKBUF()
            End If

            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(0)

        End If

        ' Switching to ERR2 keeps errors while updating the source window apart from staging
        ' errors.
        On Error GoTo ERR2

        ' After a move, 窓1 is rebuilt: its unselected rows are staged, all rows are deleted and
        ' the staged rows restored, so the rows still selected there disappear. BK14退避 and BK14復帰
        ' bracket the rebuild, and RESIZEF is 1 only around BK14復帰.
        If WMDCOPY = False Then
            If MDRAG = 1 And DRGNO <> 窓NO Then

                If WOPENF(6) = 1 Then

                    仮置きトレイ.選択画削除()
                    仮置きトレイ.画面再描写()

                End If


                窓1.BK14退避()
                窓1.退避BUFF初期設定()
                窓1.自SelAllToBKBUF()
                窓1.BUFF全行削除()

                窓1.IMGCNT = 0

                窓1.BKBUFFtoBUFF復帰()
                窓1.BUFFRENUM(0)

                窓1.RESIZEF = 1
                窓1.BK14復帰(1, 0)
                窓1.RESIZEF = 0

                窓1.WISB保存()
                窓1.FileListBox1.Refresh()
                DirModeCHK(1, 0, PDIR(窓NO))
                窓1.STATUS表示()
                窓1.DATA変更F = 1
            End If
        Else
            ' For a copy the source keeps its rows; only its selection is cleared and redrawn.
            If MDRAG = 1 And DRGNO <> 窓NO Then
                窓1.INSEL_ALLCLR()
                窓1.画像表示INSEL()
                窓1.STATUS表示()
            End If
        End If

        DATA変更F = 1

        Exit Sub

ERR1:
        MsgBox("[DROPEX1]ERR1")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

ERR2:
        MsgBox("[DROPEX1]ERR2")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next


    End Sub

    ''' <summary>
    ''' Follows the flow of DROPEX1, but passes mode 1 to PDTtoBKBUF and BUFFRENUM and takes the
    ''' item count from FDT.Length. There is no block for DRGNO = 窓NO, so after the same-path check
    ''' only cross-window drags are staged.
    ''' </summary>
    Public Sub DROPEX2(ByVal PTYP As Integer, ByVal FDT() As String)

        On Error GoTo ERR1

        退避BUFF初期設定()

        If MDRAG = 0 Then

            PDTtoBKBUF(FDT, 1)
            If PTYP <> 0 Then
                自SELAFTERtoBKBUF()
            End If
            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(1)

        End If

        If MDRAG = 1 And DRGNO <> 窓NO And FileListBox1.Path = 窓1.FileListBox1.Path Then

            DRGNO = 窓NO

        End If

        If MDRAG = 1 And DRGNO <> 窓NO Then

            Dim MODEJ As Integer

            MODEJ = 1
            If DIRF(窓NO) < 2 Then
                MODEJ = 0
            End If

            If PTYP = 0 Then
                他SELtoBKBUF(FDT.Length, MODEJ, 1)
            Else
                他SELtoBKBUF(FDT.Length, MODEJ, 1)
                自SELAFTERtoBKBUF()
            End If

            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(1)

        End If

        On Error GoTo ERR2

        ' After a move, the source 窓1 grid is rebuilt from its unselected rows; unlike DROPEX1,
        ' its file list, folder mode and status are not refreshed here.
        If WMDCOPY = False Then
            If MDRAG = 1 And DRGNO <> 窓NO Then

                If WOPENF(6) = 1 Then

                    仮置きトレイ.選択画削除()
                    仮置きトレイ.画面再描写()

                End If

                窓1.BK14退避()
                窓1.退避BUFF初期設定()
                窓1.自SelAllToBKBUF()
                窓1.BUFF全行削除()

                窓1.IMGCNT = 0

                窓1.BKBUFFtoBUFF復帰()
                窓1.BUFFRENUM(0)

                窓1.BK14復帰(1, 0)
                窓1.WISB保存()
                窓1.DATA変更F = 1

            End If
        Else
            If MDRAG = 1 And DRGNO <> 窓NO Then
                窓1.INSEL_ALLCLR()
                窓1.画像表示INSEL()
                窓1.STATUS表示()
            End If

        End If

        DATA変更F = 1

        Exit Sub

ERR1:
        MsgBox("[DROPEX1]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
ERR2:
        MsgBox("[DROPEX1]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub

    ''' <summary>
    ''' Imports dropped files through the Catalog form, and CATBUSY stays 1 until the loop ends or
    ''' aborts. Each file that IMGLOAD accepts (return value 1) gets a new image number, a database
    ''' record filled from DBF row 4, and two saves: one into a stock subfolder and one into this
    ''' window's folder PDIR(窓NO).
    ''' </summary>
    Public Sub DROPEX2BK(ByVal FDT() As String)

        Dim II As Integer
        Dim J1 As Integer
        Dim J2 As Integer
        Dim NEW_INO As Long
        Dim LAYER As String

        CATBUSY = 1

        Dim MYVOLUME As Long
        Dim MYFILE As IO.FileInfo

        Catalog.Show()
        Catalog.BringToFront()

        退避BUFF初期設定()

        For II = 1 To FDT.Length

            J1 = Catalog.IMGLOAD(FDT(II - 1), 0)

            If J1 = 1 Then
                NEW_INO = NEWINO()

                If NEW_INO > 0 Then

                    DBF(4, 1) = NEW_INO

                    DBF(4, 2) = Strings.Left(Catalog.FNAME, Len(Catalog.FNAME) - 4)
                    DBF(4, 3) = Catalog.PICX
                    DBF(4, 4) = Catalog.PICY

                    MYFILE = New IO.FileInfo(FDT(II - 1))
                    MYVOLUME = MYFILE.Length
                    ' Size in thousands of bytes, rounded half up: 1499 bytes gives Int(1999/1000)
                    ' = 1, and 1500 gives 2.
                    DBF(4, 5) = Int((MYVOLUME + 500) / 1000)

                    DBF(4, 6) = System.IO.File.GetLastWriteTime(FDT(II - 1))

                    DBF(4, 7) = Catalog.CRC
                    DBF(4, 8) = Strings.Left(Catalog.COLCODE, 4)
                    DBF(4, 9) = Catalog.COLCODE
                    DBF(4, 10) = 0
                    DBF(4, 11) = 0

                    DBADDNEW_IMAGE()

                    ' Stock subfolders each hold a block of 1000 numbers: NEW_INO 1001 gives J1 =
                    ' 1000 and LAYER "0001000", created on first use.
                    J1 = Int(NEW_INO / 1000) * 1000
                    LAYER = Strings.Right("0000000" & J1, 7)

                    If Dir(STKDIR & "\" & LAYER, vbDirectory) <> LAYER Then
                        MkDir(STKDIR & "\" & LAYER)
                    End If


                    ' TX2 and TX3 are set just before IMGSAVE and IMGSAVE2 respectively; the base
                    ' name is the seven-digit number in brackets, such as [0001001].
                    Catalog.TX2.Text = STKDIR & "\" & LAYER & "\[" & (Strings.Right("0000000" & NEW_INO, 7) & "]")

                    '① C:\ISA\HDFiles\0001000\[0001001].jpg

                    J2 = Catalog.IMGSAVE() 'jpg save

                    '①' C:\ISA\FOLDER1\[0001001].jpg

                    Catalog.TX3.Text = PDIR(窓NO) & "\[" & (Strings.Right("0000000" & NEW_INO, 7) & "]")

                    J2 = Catalog.IMGSAVE2() 'jpg save ctg save


                Else
                    ' A number of zero or less aborts the whole import. Files saved earlier in the
                    ' loop are kept, the Catalog form is closed and CATBUSY is cleared.
                    MsgBox("[DROPEX2:NEWINO]ERROR NEW IMAGE NO=0 Image.isdが壊れています。設定MENUにて修正を行って下さい。")
                    CATALOG_CLOSE()
                    CATBUSY = 0
                    Exit Sub
                End If


            End If
        Next

        CATALOG_CLOSE()
        CATBUSY = 0

    End Sub


    Public Sub DROPEX3(ByVal FDT() As String)

    End Sub

    ''' <summary>
    ''' In every drag state, the only effect is setting DATA変更F.
    ''' </summary>
    Public Sub DROPEX4(ByVal FDT() As String)

        On Error GoTo ERR1

        If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO = 窓NO Then

        ElseIf MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then

        End If

        DATA変更F = 1

        Exit Sub

ERR1:
        MsgBox("[DROPEX4]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next
ERR2:
        MsgBox("[DROPEX4]ERR")
        MsgBox(Err.Number & " " & Err.Description)
        Resume Next

    End Sub

    Public Sub DROPEX5(ByVal FDT() As String)

    End Sub

    Public Sub DROPEX6(ByVal FDT() As String)

    End Sub

End Class
