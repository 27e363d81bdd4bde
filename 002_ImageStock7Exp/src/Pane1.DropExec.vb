' Carries out drops onto a pane by moving and copying image rows between the pane's grid BUFF and
' the holding grid BKBUFF, copying the image and .ctg files on disk where needed, and registers
' dropped files into the catalog. A typical drop first gathers the dropped or selected rows into
' BKBUFF, and sometimes every unselected row from the drop point on as well. It then calls BUFF前詰,
' writes BKBUFF back after the first empty BUFF row, and renumbers. BKBUFFC is the shared write
' cursor: each transfer adds a BKBUFF row and then writes at index BKBUFFC, so it must equal the
' row count before each add. After a move from 窓2, that pane is rebuilt from its remaining rows.
Imports System.IO
Partial Public Class 窓1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selected rows are taken in selection order, the row whose C08 equals 1, then 2, and so on up
    ''' to CNT. With CNT of 0 or -1 the loop body never runs.
    ''' </summary>
    Public Sub 自SELtoBKBUF(ByVal CNT As Integer, ByVal MODE As Integer) 'CNT=選択されている画像ファイル数 1OR0or-1 MODE= (0=単純Drop)(1=COPY-Drop)
        On Error GoTo ERR1
        Dim NRCNT As Integer
        Dim FRNO As Integer
        Dim FROIMG As Integer
        Dim TOIMG As Integer
        Dim TONAME As String
        Dim TODIR As String
        Dim FROIMGPATH As String
        Dim TOIMGPATH As String
        Dim FROTNAME As String
        Dim TOTNAME As String
        Dim FROCTG As String
        Dim TOCTG As String
        Dim TNAME As String
        Dim SELFRNO As Integer
        Dim IDIRNO As Integer
        Dim NRX As Integer
        Dim EXT As String = ""
        Dim FROIMGPATH0 As String
        Dim TOIMGPATH0 As String
        Dim FNAME0 As String
        Dim HH As Integer
        Dim I As Integer
        Dim P As Integer
        Dim CPERR As Integer

        For NRCNT = 0 To CNT - 1
            BKBUFF.Rows.Add()
            BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString  'X2 BK_FRNO
            ' If no row holds the wanted order number, NRX ends equal to BUFF.Rows.Count.
            For NRX = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C08", NRX).Value = NRCNT + 1 Then Exit For
            Next
            FRNO = NRX
            IDIRNO = CInt(BUFF(17, FRNO).Value)
            '【IDIRNOは同一ディレクトリ？】
            FROTNAME = CStr(BUFF(3, FRNO).Value)        'FROTNAME
            FROIMGPATH = CStr(ListBox4.Items.Item(IDIRNO))          'FROIMGPATH
            ' SELFRNO is the directory index (column 16) of the drop target. It comes from the
            ' last BUFF row when nothing is marked in SELNC, otherwise from the BUFF row that
            ' BBTBL column T02 maps the marked position to.
            If SELNC(窓NO) < 0 Then
                HH = BUFF(16, BUFF.Rows.Count - 1).Value
                SELFRNO = CInt(HH)       'SELFRNO
            Else
                HH = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value
                SELFRNO = CInt(BUFF(16, HH).Value)       'SELFRNO
            End If
            ' Same directory: a plain drop only relocates the row. A copy duplicates the image
            ' file and its .ctg within that folder under a name that does not collide.
            If IDIRNO = SELFRNO Then                                'SELFDNO
                For I = 0 To 17
                    BKBUFF.Item(I, BKBUFFC).Value = BUFF.Item(I, FRNO).Value
                    'COPYの場合暫くの間、FRNOは残しておくblk確認用に
                    If MODE = 0 Then BUFF(I, FRNO).Value = 0           'reset
                Next
                'COPYの場合は、BKBUFFが接続IMGへの参照なので選択MENUを踏むと消える。
                '→選択MENUでバックアップを行う
                If MODE > 0 Then
                    FDIR = ListBox4.Items.Item(IDIRNO)
                    FNAME = BKBUFF.Item(3, BKBUFFC).Value
                    If FNAMECHK(FDIR, FNAME) > 0 Then
                        FNAME = NEWFNAME(FDIR, CStr(BKBUFF.Item(3, BKBUFFC).Value))
                    End If
                    ' Splits off a four-character extension, e.g. "abc.jpg" gives FNAME0 "abc" and
                    ' EXT ".jpg". The same split is applied to the source name to find its .ctg.
                    FNAME0 = Strings.Left(FNAME, Len(FNAME) - 4)        'TOIMG'はトレイの場合もある
                    EXT = Strings.Right(FNAME, 4)
                    FROIMGPATH0 = Strings.Left(FROTNAME, Len(FROTNAME) - 4)    'TOIMGPATH' + FNAME

                    ' The handler is switched around each FileCopy so that an image failure
                    ' reaches ERR2, which sets CPERR, and a catalog failure reaches ERR3. Both
                    ' resume at the next statement.
                    On Error GoTo ERR2
                    FileCopy(FDIR & "\" & FROTNAME, FDIR & "\" & FNAME)    'DIR & FNAME 
                    On Error GoTo ERR3
                    ' A plain folder (no ISVCatalog) keeps its catalog in the work folder.
                    TOCTG = "\ISVCatalog"
                    ' The .ctg copy goes inside the folder's ISVCatalog subfolder when it exists,
                    ' otherwise inside this pane's WORKDIR. TOCTG keeps whichever base was used,
                    ' for column 12.
                    If Dir(FDIR & "\ISVCatalog", FileAttribute.Directory) = "ISVCatalog" Then
                        FileCopy(FDIR & "\ISVCatalog\" & FROIMGPATH0 & ".ctg", FDIR & "\ISVCatalog\" & FNAME0 & ".ctg")
                    Else
                        TOCTG = WORKDIR(窓NO)
                        FileCopy(TOCTG & "\" & FROIMGPATH0 & ".ctg", TOCTG & "\" & FNAME0 & ".ctg")
                    End If
                    On Error GoTo ERR1
                    ' Adding 20000 to column 2 marks the BKBUFF row as a copied entry. Column 3
                    ' then takes the new file name.
                    BKBUFF.Item(2, BKBUFFC).Value = BKBUFF.Item(2, BKBUFFC).Value + 20000 'BKKBN
                    BKBUFF.Item(3, BKBUFFC).Value = FNAME
                    BKBUFF.Item(12, BKBUFFC).Value = TOCTG & "\" & FNAME0 & ".ctg"

                End If 'modeCOPY
            Else : 'DIFFERENT DIR
                For I = 0 To 17
                    BKBUFF.Item(I, BKBUFFC).Value = BUFF.Item(I, FRNO).Value
                    'COPYの場合暫くの間、FRNOは残しておくblk確認用に
                    If MODE = 0 Then BUFF(I, FRNO).Value = 0           'reset
                    'COPY=MODE 1,2,3 DROP=0
                    If MODE > 0 Then BUFF(8, FRNO).Value = 0
                Next
                ' The destination folder is the one listed in ListBox4 at the target's directory
                ' index. The image and its .ctg are read from the source folder and its
                ' ISVCatalog.
                FDIR = ListBox4.Items.Item(SELFRNO)
                FNAME = BKBUFF.Item(3, BKBUFFC).Value
                If FNAMECHK(FDIR, FNAME) > 0 Then
                    FNAME = NEWFNAME(FDIR, CStr(BKBUFF.Item(3, BKBUFFC).Value))
                End If
                FNAME0 = Strings.Left(FNAME, Len(FNAME) - 4)        'TOIMG'はトレイの場合もある
                EXT = Strings.Right(FNAME, 4)
                FROIMGPATH0 = Strings.Left(FROTNAME, Len(FROTNAME) - 4)    'TOIMGPATH' + FNAME

                CPERR = 0
                On Error GoTo ERR2
                FileCopy(FROIMGPATH & "\" & FROTNAME, FDIR & "\" & FNAME)    'DIR & FNAME 
                On Error GoTo ERR3
                FileCopy(FROIMGPATH & "\ISVCatalog\" & FROIMGPATH0 & ".ctg", FDIR & "\ISVCatalog\" & FNAME0 & ".ctg")
                On Error GoTo ERR1
                BKBUFF.Item(2, BKBUFFC).Value = BKBUFF.Item(2, BKBUFFC).Value + 20000 'BKKBN
                BKBUFF.Item(3, BKBUFFC).Value = FNAME
                BKBUFF.Item(12, BKBUFFC).Value = "\ISVCatalog\" & FNAME0 & ".ctg"
                ' Columns 16 and 17 now point at the destination directory, so later steps treat
                ' the row as belonging there.
                BKBUFF.Item(16, BKBUFFC).Value = SELFRNO
                BKBUFF.Item(17, BKBUFFC).Value = SELFRNO

                ' Column 13 holds an annotation path. A leading "\" is resolved against the source
                ' folder, and a path inside the destination folder is cut to a relative one, e.g.
                ' FDIR "D:\A" and "D:\A\n.txt" give "\n.txt".
                If FileCHK(FNAME) > 4 Then 'COPY時注釈ファイルも複製
                    FROCTG = CStr(BKBUFF(13, BKBUFFC).Value)
                    If Strings.Left(FROCTG, 1) = "\" Then FROCTG = FROIMGPATH & FROCTG
                    If FDIR = Strings.Left(FROCTG, Len(FDIR)) Then
                        TNAME = Strings.Right(FROCTG, Len(FROCTG) - Len(FDIR))
                        FROCTG = TNAME
                    End If

                    BKBUFF.Item(13, BKBUFFC).Value = FROCTG
                End If
                ' Only a plain drop removes the source image and its catalog file, and only when
                ' the image copy succeeded.
                If MODE = 0 And CPERR = 0 Then
                    Kill(FROIMGPATH & "\" & FROTNAME)
                    Kill(FROIMGPATH & "\ISVCatalog\" & FROIMGPATH0 & ".ctg")
                End If
            End If
            ' Resets the highlight on the source row, found by the search above, whether or not it
            ' was zeroed.
            For P = 0 To 17
                BUFF(P, NRX).Style.BackColor = Color.White
            Next
            BKBUFFC = BKBUFFC + 1
        Next
        Exit Sub

' All three handlers show a message and resume at the statement after the failing one, so the loop
' keeps processing the remaining selected rows.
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
    ''' Moves every unselected row (C00 &gt; 0, C08 = 0) from the drop target onward into BKBUFF,
    ''' behind the rows already gathered. After compaction and restore this places the gathered rows
    ''' at the drop point, ahead of the rows that followed it.
    ''' </summary>
    Public Sub 自SELAFTERtoBKBUF()
        Dim I As Integer
        Dim J As Integer

        Dim ID1 As Integer
        '選択以後のバッファを共にＢＫに転送　後を削除
        '同一フォルダーでは‥SELFRNOの下流をコピー　baseは、自SELTOBUFファンクション踊った後なので、同一フォルダーならすべて
        'bufの一番目のindexはオブジェクトでは０、直値での１では１
        '何れにせよbufの最初のindexを最初のB.Rowsに変換する
        '　　　　　　　↓
        Dim ID2 As Integer
        Dim IDB1 As Integer
        ID1 = BBTBL.Item("T02", BADR1 + SELNC(窓NO)).Value     'SELFRNO
        ' When MDIRF is set, every BKBUFF row, including those gathered earlier, is reassigned to
        ' the target's directory in columns 16 and 17.
        If MDIRF > 0 Then                           '選択 BFDNO 同一ディレクトリ
            ID2 = BUFF(16, ID1).Value
            '↑仮の設定ではあるが、同一ディレクトリなら所属キイすべてｓ＝Cｔｙはない！
            For J = 0 To BKBUFF.Rows.Count - 1
                BKBUFF.Item(16, J).Value = ID2
                BKBUFF.Item(17, J).Value = ID2
            Next
        End If
        ' With BLKINF equal to 1, the start point moves back to the first row sharing the target's
        ' C02 value, so a whole block moves together.
        If BLKINF = 1 Then
            IDB1 = BUFF("C02", ID1).Value
            For J = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C02", J).Value = IDB1 Then Exit For
            Next
            ID1 = J
        End If

        For J = ID1 To BUFF.Rows.Count - 1
            If BUFF.Item("C00", J).Value > 0 And BUFF.Item("C08", J).Value = 0 Then

                BKBUFF.Rows.Add()       'X2 BKFRDNO
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                For I = 0 To 17
                    BKBUFF.Item(I, BKBUFFC).Value = BUFF.Item(I, J).Value
                    ' Zeroing the source row leaves an empty slot that BUFF前詰 is expected to close
                    ' up.
                    BUFF.Item(I, J).Value = 0           'reset
                Next
                BKBUFFC = BKBUFFC + 1
            End If
        Next

    End Sub
    ''' <summary>
    ''' Copies every row with C00 &gt; 0 and C08 = 0 into BKBUFF and zeroes it in BUFF. The move
    ''' cleanup in the drop handlers uses this to rebuild 窓2 from the rows that remain.
    ''' </summary>
    Public Sub 自SelAllToBKBUF()
        '窓（ペイン）内の選択画をすべて選択・削除モードでＢＫへ送る
        'SELABSOL()で呼ばれる
        'ShrinkDirの時は、すべてＢＫへ　▼FILEID⇒元リストの　ソート前に
        '　　　　Directory内のidiまではＢＫへ
        Dim I As Integer
        Dim J As Integer
        For I = 0 To BUFF.Rows.Count - 1
            If BUFF.Item("C00", I).Value > 0 And BUFF.Item("C08", I).Value = 0 Then

                BKBUFF.Rows.Add()       'X2 BKFRDNO
                BKBUFF.Rows(BKBUFFC).HeaderCell.Value = BKBUFFC.ToString
                For J = 0 To 17
                    BKBUFF.Item(J, BKBUFFC).Value = BUFF.Item(J, I).Value
                    BUFF.Item(J, I).Value = 0           'reset
                Next
                BKBUFFC = BKBUFFC + 1
            End If
        Next

    End Sub
    ''' <summary>
    ''' Appends BKBUFF rows to BUFF starting at the first row whose C00 is 0, so BUFF must already
    ''' be compacted. For example, with three used rows, two qualifying BKBUFF rows land at rows 3
    ''' and 4.
    ''' </summary>
    Public Sub BKBUFFtoBUFF復帰()
        Dim I As Integer
        Dim J As Integer
        Dim FRNO As Integer
        Dim KOFSET As Integer
        KOFSET = 0
        ' IMGCNT becomes the count of leading used rows. With an empty BUFF it is left unchanged
        ' and FRNO stays 0.
        If BUFF.Rows.Count > 0 Then
            IMGCNT = 0
            For FRNO = 0 To BUFF.Rows.Count - 1
                If BUFF.Item("C00", FRNO).Value = 0 Then Exit For
                IMGCNT = IMGCNT + 1
            Next
        End If
        For I = 0 To BKBUFF.Rows.Count - 1
            ' Only rows with nonzero columns 0 and 5 are restored, so rows that were zeroed or
            ' never filled are dropped here.
            If BKBUFF.Item(0, I).Value <> 0 And BKBUFF.Item(5, I).Value <> 0 Then   'BKSEL
                ' The write index never exceeds the row count, so when it passes the last row,
                ' Rows.Add creates exactly that row.
                If FRNO + KOFSET > BUFF.Rows.Count - 1 Then
                    BUFF.Rows.Add()
                    BUFF.Rows(FRNO + KOFSET).HeaderCell.Value = (FRNO + KOFSET).ToString
                End If
                For J = 0 To 17
                    BUFF.Item(J, FRNO + KOFSET).Value = BKBUFF.Item(J, I).Value
                Next
                ' Column 8 is cleared, so restored rows come back unselected.
                BUFF.Item(8, FRNO + KOFSET).Value = 0   'reset
                KOFSET = KOFSET + 1
                IMGCNT = IMGCNT + 1
            End If
        Next

    End Sub
    ''' <summary>
    ''' The MDRAG and DRGNO combination picks the source. With PTYP of 0, the gathered rows go to
    ''' the end of BUFF. Otherwise the rows after the drop point are gathered too, so the new rows
    ''' are inserted at the drop point.
    ''' </summary>
    Public Overloads Sub DROPEX1(ByVal PTYP As Integer, ByVal FDT() As String)  'BUFF
        On Error GoTo ERR1
        '自己窓でのDrop　＆WMDBK2（ＢＫＩＭＧ連結）は逆順に、単純コピー　⇒実体は連結時はバッファ先頭に貼り付け、後の場合は最後尾へ
        'DropEx1＝Buff    DropEx2 =  BKBuff
        Call 退避BUFF初期設定()
        'MDRAG=0	PDIR	通知なし	
        '自己窓でのDrop＆連結　　
        If MDRAG = 0 Then
            PDTtoBKBUF(FDT, 0)                'MDRAG=0	ＰＤＴ　⇒　ＢＫＢＵＦＦ　直接
            If PTYP <> 0 Then
                自SELAFTERtoBKBUF()                      'MDRAG=0	ａｆｔｅｒ　⇒　ＢＫＢＵＦＦ  自Ｄropの場合該当後をbkへ
            End If
            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(0)
        End If
        ' A drag from the other pane showing the same folder is treated as a drop within this
        ' pane. That skips the other-pane branch and the move cleanup below.
        If MDRAG = 1 And DRGNO <> 窓NO And FileListBox1.Path = 窓2.FileListBox1.Path Then
            DRGNO = 窓NO        'とりあえず自絵とする
        End If
        '自分の場合Drag=1 でDropNO=自窓NO　
        If MDRAG = 1 And DRGNO = 窓NO Then
            If PTYP = 0 Then
                自SELtoBKBUF(INSEL, WMDCOPY)
            Else
                自SELtoBKBUF(INSEL, WMDCOPY)
                自SELAFTERtoBKBUF()                      'MD0	af　⇒　ＢＫＢＵＦＦ
            End If
            BUFF前詰()       'MD0	bf　⇒　前
            BKBUFFtoBUFF復帰()                       'MD1	ＢＫＢＵＦＦ　⇒bf(自)　挿入
            BUFFRENUM(0)                        'RENUMBER
        End If
        '他から自へD＆DなのでDRGNO<>窓NOであること
        If MDRAG = 1 And DRGNO <> 窓NO Then
            Dim ZZ As Integer
            ZZ = 1      'INSEL
            ' ZZ is 0 when DIRF for this pane is below 2 and 1 otherwise, and is passed on to
            ' 他SELtoBKBUF.
            If DIRF(窓NO) < 2 Then
                ZZ = 0      'INSEL
            End If
            'MDRAG=1  他b　選択(bf) ⇒ ＢＫＢＵＦＦ+自ImageNO "
            If PTYP = 0 Then
                他SELtoBKBUF(窓2.INSEL, ZZ, 1)
            Else
                他SELtoBKBUF(窓2.INSEL, ZZ, 1)
                自SELAFTERtoBKBUF()                      'MD0	af　⇒　ＢＫＢＵＦＦ
            End If
            BUFF前詰()
            BKBUFFtoBUFF復帰()                       'MD1	ＢＫＢＵＦＦ　⇒bf(自)　挿入
            BUFFRENUM(0)                        'RENUMBER
        End If
        On Error GoTo ERR2
        ' A move (WMDCOPY 0) from the other pane also removes the moved images there. That pane's
        ' grid is rebuilt from its leftover rows, with RESIZEF held at 1 during BK14復帰.
        If WMDCOPY = 0 Then 'MOVE
            '移動原画領域クリア
            If MDRAG = 1 And DRGNO <> 窓NO Then
                If WOPENF(6) = 1 Then
                    仮置きトレイ.選択画削除()
                    仮置きトレイ.画面再描写()
                End If
                窓2.BK14退避()
                窓2.退避BUFF初期設定()
                窓2.自SelAllToBKBUF()
                窓2.BUFF全行削除()
                窓2.IMGCNT = 0
                窓2.BKBUFFtoBUFF復帰()
                窓2.BUFFRENUM(0)
                窓2.RESIZEF = 1
                窓2.BK14復帰(1, 0)                             'BK⇒Img
                窓2.RESIZEF = 0
                窓2.WISB保存()
                窓2.FileListBox1.Refresh()
                DirModeCHK(2, 0, PDIR(窓NO))
                窓2.STATUS表示()
                窓2.DATA変更F = 1
            End If
        Else            '削除も保存もしない
            ' A copy only clears 窓2's selection and redraws it.
            If MDRAG = 1 And DRGNO <> 窓NO Then
                窓2.INSEL_ALLCLR()     'buffer=1 の時その部指定の(X)又INSELは追加保存が目的
                窓2.画像表示INSEL()    'No(DRGNO) ＝　INSELを明示して複写
                窓2.STATUS表示()
            End If
        End If          'fdt()
        ' The data-changed flag is set on every path through this handler.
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
    ''' Follows the same sequence as DROPEX1, but passes 1 to PDTtoBKBUF and BUFFRENUM and uses
    ''' FDT.Length as the count for the other-pane transfer. There is no branch for a drag within
    ''' this pane.
    ''' </summary>
    Public Overloads Sub DROPEX2(ByVal PTYP As Integer, ByVal FDT() As String)  'BKBUFF
        On Error GoTo ERR1

        'DropEx1＝Buff    DropEx2 =  BKBuff
        Call 退避BUFF初期設定()
        'MDRAG=0	PDIR	通知なし	
        '自己窓でのDrop＆連結　　
        If MDRAG = 0 Then
            PDTtoBKBUF(FDT, 1)                'MDRAG=0	ＰＤＴ　⇒　ＢＫＢＵＦＦ　直接
            If PTYP <> 0 Then
                自SELAFTERtoBKBUF()                      'MDRAG=0	ａｆｔｅｒ　⇒　ＢＫＢＵＦＦ  自Ｄropの場合該当後をbkへ
            End If
            BUFF前詰()
            BKBUFFtoBUFF復帰()
            BUFFRENUM(1)
        End If

        ' After this reassignment no branch below handles the drop, so only DATA変更F is set.
        If MDRAG = 1 And DRGNO <> 窓NO And FileListBox1.Path = 窓2.FileListBox1.Path Then
            DRGNO = 窓NO        'とりあえず自絵とする
        End If
        '他から自へD＆DなのでDRGNO<>窓NOであること
        If MDRAG = 1 And DRGNO <> 窓NO Then
            Dim ZZ As Integer
            ZZ = 1      'INSEL
            If DIRF(窓NO) < 2 Then
                ZZ = 0      'INSEL
            End If

            'MDRAG=1  他b　選択(bf) ⇒ ＢＫＢＵＦＦ+自ImageNO "
            If PTYP = 0 Then
                他SELtoBKBUF(FDT.Length, ZZ, 1)
            Else
                他SELtoBKBUF(FDT.Length, ZZ, 1)
                自SELAFTERtoBKBUF()                      'MD0	af　⇒　ＢＫＢＵＦＦ
            End If

            BUFF前詰()
            BKBUFFtoBUFF復帰()                       'MD1	ＢＫＢＵＦＦ　⇒bf(自)　挿入
            BUFFRENUM(1)                        'RENUMBER
        End If

        On Error GoTo ERR2
        If WMDCOPY = 0 Then
            '移動原画領域クリア
            If MDRAG = 1 And DRGNO <> 窓NO Then
                If WOPENF(6) = 1 Then
                    仮置きトレイ.選択画削除()
                    仮置きトレイ.画面再描写()
                End If
                窓2.BK14退避()
                窓2.退避BUFF初期設定()
                窓2.自SelAllToBKBUF()
                窓2.BUFF全行削除()
                窓2.IMGCNT = 0
                窓2.BKBUFFtoBUFF復帰()
                窓2.BUFFRENUM(0)
                窓2.BK14復帰(1, 0)                             'BK⇒Img
                窓2.WISB保存()
                窓2.DATA変更F = 1
            End If
        Else            '削除も保存もしない
            If MDRAG = 1 And DRGNO <> 窓NO Then
                窓2.INSEL_ALLCLR()     'buffer=1 の時その部指定の(X)又INSELは追加保存が目的
                窓2.画像表示INSEL()    'No(DRGNO) ＝　INSELを明示して複写
                窓2.STATUS表示()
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
    ''' Registers each dropped file as a new catalog image. A file that IMGLOAD does not return 1
    ''' for is skipped. A failed NEWINO ends the whole loop, leaving later files unregistered.
    ''' </summary>
    Public Overloads Sub DROPEX2BK(ByVal FDT() As String)    'CATALOG
        Dim K As Integer
        Dim X As Integer
        Dim NewID As Long
        Dim FI As FileInfo
        Dim FiSize As Long
        Dim JST As Integer
        Dim JDIR As String
        ' CATBUSY stays 1 while files are being registered. The early Exit Sub below resets it to
        ' 0.
        CATBUSY = 1
        Catalog.Show()               'SERVER登録-GATALOG
        Catalog.BringToFront()
        Call 退避BUFF初期設定()
        For K = 1 To FDT.Length
            X = Catalog.IMGLOAD(FDT(K - 1), 0)          'COPY元から
            If X = 1 Then
                NewID = NEWINO()                                'SERVER?OUTPUT
                If NewID > 0 Then
                    ' DBF row 4 is filled field by field before DBADDNEW_IMAGE records it: ID,
                    ' name without extension, size, rounded KB, write time, CRC and colour codes.
                    DBF(4, 1) = NewID                               'ID
                    DBF(4, 2) = Strings.Left(Catalog.FNAME, Len(Catalog.FNAME) - 4)
                    DBF(4, 3) = Catalog.PICX
                    DBF(4, 4) = Catalog.PICY
                    FI = New FileInfo(FDT(K - 1))
                    FiSize = FI.Length
                    ' Rounds bytes to the nearest thousand, e.g. 1499 gives 1 and 1500 gives 2.
                    DBF(4, 5) = Int((FiSize + 500) / 1000)
                    DBF(4, 6) = File.GetLastWriteTime(FDT(K - 1))
                    DBF(4, 7) = Catalog.CRC
                    DBF(4, 8) = Strings.Left(Catalog.COLCODE, 4)
                    DBF(4, 9) = Catalog.COLCODE
                    DBF(4, 10) = CStr(0)
                    DBF(4, 11) = CStr(0)
                    DBADDNEW_IMAGE()

                    ' Images are grouped in folders of 1000 IDs, e.g. ID 12345 goes to folder
                    ' "0012000", which is created if missing.
                    JST = Int(NewID / 1000) * 1000
                    JDIR = Strings.Right("0000000" & JST, 7)
                    If Dir(STKDIR & "\" & JDIR, FileAttribute.Directory) <> JDIR Then
                        MkDir(STKDIR & "\" & JDIR)
                    End If
                    ' The saved file is named by the ID padded to seven digits in brackets, e.g.
                    ' "[0012345]", once under the stock folder and once under this pane's PDIR.
                    Catalog.TX2.Text = STKDIR & "\" & JDIR & "\" & "[" & Strings.Right("0000000" & NewID, 7) & "]"
                    X = Catalog.IMGSAVE()    'KEY=IMGINO
                    Catalog.TX3.Text = PDIR(窓NO) & "\" & "[" & Strings.Right("0000000" & NewID, 7) & "]"
                    X = Catalog.IMGSAVE2()
                Else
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
    ''' <summary>
    ''' Takes no action.
    ''' </summary>
    Public Sub DROPEX3(ByVal FDT() As String)       'CATTRAY
    End Sub
    Public Sub DROPEX4(ByVal FDT() As String)       'EXTFORM
        ' Neither condition has a body, so the handler only sets the data-changed flag.
        If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO = 窓NO Then                           '外部フォームと自分 = 2 表示 
        End If
        If MDRAG = 2 And DIRF(窓NO) = 2 And DRGNO <> 窓NO Then                           '外部フォームと自分 = 2 表示 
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
    ''' <summary>
    ''' Takes no action.
    ''' </summary>
    Public Sub DROPEX5(ByVal FDT() As String)       'SERVERIMG ここからDrag不可
    End Sub
    ''' <summary>
    ''' Takes no action.
    ''' </summary>
    Public Sub DROPEX6(ByVal FDT() As String)
    End Sub
    ''' <summary>
    ''' The click handler has no body.
    ''' </summary>
    Private Sub SBTN1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SBTN1.Click

    End Sub
End Class
