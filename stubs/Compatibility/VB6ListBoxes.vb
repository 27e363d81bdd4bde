' Stand-in for the VB6 compatibility list boxes of the assembly Microsoft.VisualBasic.Compatibility
' (Microsoft.VisualBasic.Compatibility.VB6.DirListBox, DriveListBox, FileListBox), which no package
' serves here. Written from ImageStock's callers: only the members they use, listing the real file
' system. Paths are taken as the code builds them ("\" is read as "/" on Linux) and read back in
' the platform's form, with no trailing separator except at a root.
Imports System.IO

Namespace VB6

    Friend Module パス

        ''' <summary>
        ''' The platform form of a folder path, "" when none can be formed. "\" becomes "/" on
        ''' Linux, "." and ".." are resolved, and a trailing separator stays only at a root.
        ''' </summary>
        Friend Function 正規化(ByVal P As String) As String
            If String.IsNullOrEmpty(P) Then Return ""
            Dim W As String = P
            If System.IO.Path.DirectorySeparatorChar <> "\"c Then
                W = W.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
                ' "/" & "\" & name (at the root) gives "//name", which GetFullPath refuses.
                Do While W.Contains("//")
                    W = W.Replace("//", "/")
                Loop
            End If
            Try
                W = System.IO.Path.GetFullPath(W)
                Dim R As String = System.IO.Path.GetPathRoot(W)
                W = W.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
                If W.Length < R.Length Then W = R
            Catch
                Return ""
            End Try
            Return W
        End Function

        ''' <summary>
        ''' Hidden and system entries are left out, as VB6 did; on Linux a leading "." hides.
        ''' </summary>
        Friend Function 隠し(ByVal F As FileSystemInfo) As Boolean
            If System.IO.Path.DirectorySeparatorChar = "/"c AndAlso F.Name.StartsWith(".") Then Return True
            Return (F.Attributes And (FileAttributes.Hidden Or FileAttributes.System)) <> 0
        End Function

    End Module

    ''' <summary>
    ''' VB6 DirListBox. The items are the leaf names of the folders from the root down to the open
    ''' one (Path), then of its subfolders, sorted by name. DirListIndex numbers them as VB6 did:
    ''' the open folder -1, its parent -2, ...; the subfolders 0, 1, .... A click only moves the
    ''' highlight (SelectedIndexChanged); a double click or Enter opens the entry (Change).
    ''' </summary>
    Public Class DirListBox
        Inherits ListBox

        ''' <summary>Raised when Path turns to another folder.</summary>
        Public Event Change As EventHandler

        Private WPATH As String = ""
        Private ReadOnly WCHAIN As New List(Of String)   ' root .. open folder, full paths
        Private ReadOnly WSUBS As New List(Of String)    ' subfolders of the open folder, full paths
        Private 補充中 As Boolean

        ''' <summary>
        ''' The open folder. Setting another existing folder re-reads the list, highlights it and
        ''' raises Change; the same folder, or one that cannot be opened, changes nothing.
        ''' </summary>
        Public Property Path As String
            Get
                Return WPATH
            End Get
            Set(ByVal value As String)
                Dim W As String = 正規化(value)
                If W = "" OrElse W = WPATH OrElse Not Directory.Exists(W) Then Exit Property
                WPATH = W
                読込(W)
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The highlighted entry in VB6's numbering; -1 (the open folder) when none is.</summary>
        Public ReadOnly Property DirListIndex As Integer
            Get
                If SelectedIndex < 0 Then Return -1
                Return SelectedIndex - WCHAIN.Count
            End Get
        End Property

        ''' <summary>The full path of entry I in VB6's numbering, "" outside the list.</summary>
        Public ReadOnly Property DirList(ByVal I As Integer) As String
            Get
                If I < 0 Then
                    If WCHAIN.Count + I >= 0 Then Return WCHAIN(WCHAIN.Count + I)
                ElseIf I < WSUBS.Count Then
                    Return WSUBS(I)
                End If
                Return ""
            End Get
        End Property

        ''' <summary>Re-reads the subfolders; the highlighted folder stays highlighted if still listed.</summary>
        Public Overrides Sub Refresh()
            If Not 補充中 AndAlso WPATH <> "" Then 読込(DirList(DirListIndex))
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If Not 補充中 Then MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            Path = DirList(DirListIndex)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter Then Path = DirList(DirListIndex)
        End Sub

        ''' <summary>Fills the list for WPATH and highlights 選択 (the open folder if it is not listed).</summary>
        Private Sub 読込(ByVal 選択 As String)
            補充中 = True
            WCHAIN.Clear()
            WSUBS.Clear()
            Dim W As String = WPATH
            Do While W IsNot Nothing
                WCHAIN.Insert(0, W)
                W = System.IO.Path.GetDirectoryName(W)
            Loop
            Try
                For Each D As DirectoryInfo In New DirectoryInfo(WPATH).GetDirectories()
                    If Not 隠し(D) Then WSUBS.Add(System.IO.Path.Combine(WPATH, D.Name))
                Next
            Catch
            End Try
            WSUBS.Sort(StringComparer.OrdinalIgnoreCase)

            BeginUpdate()
            Items.Clear()
            For Each W In WCHAIN.Concat(WSUBS)
                Dim N As String = System.IO.Path.GetFileName(W)
                Items.Add(If(N = "", W, N))
            Next
            Dim I As Integer = WCHAIN.Concat(WSUBS).ToList().IndexOf(選択)
            SelectedIndex = If(I >= 0, I, WCHAIN.Count - 1)
            EndUpdate()
            補充中 = False
        End Sub

    End Class

    ''' <summary>
    ''' VB6 DriveListBox: the machine's drives (Environment.GetLogicalDrives, "/" on Linux).
    ''' SelectedValueChanged is raised only when the selected drive changes.
    ''' </summary>
    Public Class DriveListBox
        Inherits ComboBox

        Private WDRIVE As String = ""   ' the drive last reported by SelectedValueChanged
        Private 補充中 As Boolean

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Refresh()   ' fills the list (Mono's DropDownStyle setter may have done so already)
            Drive = Environment.CurrentDirectory
        End Sub

        ''' <summary>
        ''' The selected drive as listed. Setting a path (or its first characters) selects the drive
        ''' that holds it; a value no drive holds changes nothing.
        ''' </summary>
        Public Property Drive As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return CStr(SelectedItem)
            End Get
            Set(ByVal value As String)
                Dim I As Integer = 保持(value)
                If I >= 0 Then SelectedIndex = I
            End Set
        End Property

        ''' <summary>
        ''' Re-reads the drives (when they differ) without changing the selection or raising an event.
        ''' </summary>
        Public Overrides Sub Refresh()
            Dim D As String() = Environment.GetLogicalDrives()
            If Not 補充中 AndAlso Not D.SequenceEqual(Items.Cast(Of String)()) Then
                Dim W As String = Drive
                補充中 = True
                BeginUpdate()
                Items.Clear()
                Items.AddRange(D)
                SelectedIndex = Items.IndexOf(W)
                EndUpdate()
                補充中 = False
            End If
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If 補充中 OrElse Drive = WDRIVE Then Exit Sub
            WDRIVE = Drive
            MyBase.OnSelectedValueChanged(e)
        End Sub

        Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
            ' Raised from OnSelectedIndexChanged only, when the drive really changed.
        End Sub

        ''' <summary>The index of the drive whose root P starts with (the longest such), or -1.</summary>
        Private Function 保持(ByVal P As String) As Integer
            Dim S As Char = System.IO.Path.DirectorySeparatorChar
            Dim W As String = If(P, "").Replace("\"c, S)
            If Not W.EndsWith(S) Then W &= S
            保持 = -1
            Dim L As Integer = -1
            For I As Integer = 0 To Items.Count - 1
                Dim D As String = CStr(Items(I)).Replace("\"c, S)
                If Not D.EndsWith(S) Then D &= S
                If W.StartsWith(D, StringComparison.OrdinalIgnoreCase) AndAlso D.Length > L Then
                    保持 = I
                    L = D.Length
                End If
            Next
        End Function

    End Class

    ''' <summary>
    ''' VB6 FileListBox: the names of the files in Path that match Pattern ("*.*" = all; several
    ''' patterns may be joined with ";"), sorted by name, hidden files left out. Setting Path
    ''' always re-lists; a folder that cannot be read lists nothing. Extended multi-selection.
    ''' </summary>
    Public Class FileListBox
        Inherits ListBox

        Private WPATH As String = ""
        Private WPATTERN As String = "*.*"
        Private 補充中 As Boolean

        Public Sub New()
            SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        End Sub

        Public Property Path As String
            Get
                Return WPATH
            End Get
            Set(ByVal value As String)
                WPATH = 正規化(value)
                読込()
            End Set
        End Property

        Public Property Pattern As String
            Get
                Return WPATTERN
            End Get
            Set(ByVal value As String)
                WPATTERN = value
                If WPATH <> "" Then 読込()
            End Set
        End Property

        ''' <summary>Re-reads the folder; the names selected stay selected while still listed (Mono
        ''' also refreshes the list, e.g. under a MsgBox, between the code's reads of SelectedItems).</summary>
        Public Overrides Sub Refresh()
            If Not 補充中 AndAlso WPATH <> "" Then
                Dim 選択 As Object() = SelectedItems.Cast(Of Object)().ToArray()
                読込()
                For Each N As Object In 選択
                    If Items.Contains(N) Then SetSelected(Items.IndexOf(N), True)
                Next
            End If
            MyBase.Refresh()
        End Sub

        Private Sub 読込()
            Dim W As New List(Of String)
            Try
                For Each F As FileInfo In New DirectoryInfo(WPATH).GetFiles()
                    If Not 隠し(F) AndAlso 一致(F.Name) Then W.Add(F.Name)
                Next
            Catch
            End Try
            W.Sort(StringComparer.OrdinalIgnoreCase)
            補充中 = True
            BeginUpdate()
            Items.Clear()
            Items.AddRange(W.ToArray())
            EndUpdate()
            補充中 = False
        End Sub

        Private Function 一致(ByVal N As String) As Boolean
            For Each P As String In If(WPATTERN, "").Split(";"c)
                P = P.Trim()
                If P = "*.*" OrElse P = "*" Then Return True
                If P <> "" AndAlso CompilerServices.LikeOperator.LikeString(N, P, CompareMethod.Text) Then Return True
            Next
            Return False
        End Function

    End Class

End Namespace
