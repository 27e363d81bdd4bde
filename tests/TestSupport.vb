' Helpers the tests share: the forms are global default instances, so the tests run one at a time.
Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Module TestSupport

    ''' <summary>Lets the forms' timers and queued events run for a while.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>Calls a handler or routine of a form by name, as its event would.</summary>
    Public Function CallMember(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Reads a private field of a form.</summary>
    Public Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>Answers the next modal dialog the code opens: when a form of that type is shown,
    ''' runs answer on it, as a user at the window would.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        tm.Dispose()
                                        answer(DirectCast(f, T))
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>Makes a small image file of the given size.</summary>
    Public Function MakeImage(ByVal path As String, ByVal w As Integer, ByVal h As Integer, ByVal c As Color) As String
        Using b As New Bitmap(w, h)
            Using g = Graphics.FromImage(b)
                g.Clear(c)
            End Using
            b.Save(path, If(path.ToLower.EndsWith(".bmp"), Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg))
        End Using
        Return path
    End Function

    ''' <summary>The program folder out/System that the build fills (PRGDIR).</summary>
    Public ReadOnly SystemDir As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../out/System"))

    ''' <summary>Starts ImageStock as its start does (MAIN, then 窓1 from MAIN's timer) once, and
    ''' returns 窓1. PRGDIR is the test's folder: the build copies the data files there.</summary>
    Public Function StartImageStock() As ImageStock7Exp.窓1
        ' As the README's start command: the programs it starts find their DLLs in PRGDIR.
        Environment.SetEnvironmentVariable("MONO_PATH", AppDomain.CurrentDomain.BaseDirectory)
        For Each w In {"窓1WORK", "窓2WORK"}
            IO.Directory.CreateDirectory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, w))
        Next
        If ImageStock7Exp.IS標準Module1.WOPENF(1) = 0 Then
            If Not ImageStock7Exp.My.MyProject.Forms.MAIN.Visible Then ImageStock7Exp.My.MyProject.Forms.MAIN.Show()
            Dim until As Date = Now.AddSeconds(30)
            Do While ImageStock7Exp.IS標準Module1.WOPENF(1) = 0 AndAlso Now < until
                Pump(20)
            Loop
            Pump(300)
        End If
        Return ImageStock7Exp.My.MyProject.Forms.窓1
    End Function

    ''' <summary>The program this test host started whose command line names exe, waited for up to 30 s.</summary>
    Public Function Started(ByVal exe As String) As Process
        Dim me0 = Process.GetCurrentProcess().Id.ToString()
        For i = 1 To 300
            For Each pd In IO.Directory.GetDirectories("/proc")
                Dim id = IO.Path.GetFileName(pd)
                If Not IsNumeric(id) Then Continue For
                Try
                    Dim stat = IO.File.ReadAllText(pd & "/stat")
                    Dim ppid = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)(1)
                    If ppid = me0 AndAlso IO.File.ReadAllText(pd & "/cmdline").Contains(exe) Then Return Process.GetProcessById(CInt(id))
                Catch ex As Exception
                End Try
            Next
            Pump(100)
        Next
        Return Nothing
    End Function

    Public Function TempDir() As String
        Dim d = IO.Path.Combine(IO.Path.GetTempPath(), "ist" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(d)
        Return d
    End Function

End Module

''' <summary>Answers every MsgBox the code shows until disposed (so that it answers no later
''' test's box): with the next queued button text, else the first button; keeps the texts shown.</summary>
Public Class MsgBoxAnswerer
    Implements IDisposable

    Public ReadOnly Said As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Private ReadOnly Tm As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler Tm.Tick, Sub()
                                Dim m = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible)
                                If m Is Nothing Then Exit Sub
                                Said.Add(CStr(FieldOf(m, "msgbox_text")))
                                Dim bs = m.Controls.OfType(Of Button)()
                                Dim a = If(Answers.Count > 0, Answers.Dequeue(), "")
                                Dim b = If(bs.FirstOrDefault(Function(x) x.Text.Replace("&", "") = a), bs.First())
                                b.PerformClick()
                            End Sub
        Tm.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tm.Dispose()
    End Sub

End Class
