''' <summary>
''' Runs the real installer form in-process: each test writes qmcfg.dat beside qmsetup.exe and shows
''' frmMain, whose Load runs the steps. The dialogs that open meanwhile are answered from a timer.
''' One class, so that the tests never run at once.
''' </summary>
Public Class InstallerTests
    Implements IDisposable

    ' The installer folder, where frmMain looks for qmcfg.dat.
    Private ReadOnly dir As String = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
    ' A fresh destination folder for each test.
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ' The texts of the message boxes answered, in order.
    Private ReadOnly boxes As New List(Of String)
    Private main As frmMain

    Public Sub New()
        Directory.CreateDirectory(work)
        File.WriteAllText(Path.Combine(dir, "one.txt"), "one")
        File.WriteAllText(Path.Combine(dir, "licence.txt"), "The terms")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
        Directory.SetCurrentDirectory(dir)
        Directory.Delete(work, True)
    End Sub

    ' Writes qmcfg.dat (none when cfg is Nothing) and shows frmMain. Each dialog that opens is handed
    ' to the next of answers; the log is returned.
    Private Function Install(cfg As String, ParamArray answers() As Action(Of Form)) As String
        File.Delete(Path.Combine(dir, "qmcfg.dat"))
        If cfg IsNot Nothing Then File.WriteAllText(Path.Combine(dir, "qmcfg.dat"), cfg)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New List(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If dialog Is Nothing Then Return
                If answered.Contains(dialog) OrElse pending.Count = 0 Then
                    ' Still open after its answer, or with none: closed, so that the test fails, not hangs.
                    dialog.Close()
                Else
                    pending.Dequeue()(dialog)
                End If
                answered.Add(dialog)
            End Sub
        timer.Start()
        main = New frmMain
        main.Show()
        timer.Dispose()
        ' The licence form is a default instance: a new one for the next test.
        answered.ForEach(Sub(f) f.Dispose())
        Assert.Empty(pending)
        Return If(main.IsDisposed, "", main.txtCommentary.Text)
    End Function

    ' Mono's message box keeps its text in msgbox_text.
    Private Sub Ok(box As Form)
        boxes.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or
                                               Reflection.BindingFlags.Instance).GetValue(box)))
        box.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
    End Sub

    Private Sub Agree(eula As Form)
        With DirectCast(eula, frmEula)
            .chkAgree.Checked = True
            .cmdInstall.PerformClick()
        End With
    End Sub

    Private Function LastLine(log As String) As String
        Return log.Split({vbCrLf}, StringSplitOptions.None).Last()
    End Function

    <Fact>
    Public Sub StartWithoutQmcfgShowsBoxAndRunsNoStep()
        Dim log = Install(Nothing, AddressOf Ok)
        Assert.Equal({"Cannot find qmcfg.dat"}, boxes)
        Assert.Equal("", log)
        Assert.True(main.ClientRectangle.Contains(main.txtCommentary.Bounds))
    End Sub

    <Fact>
    Public Sub ReadingRunsOnlyUpperCaseKeysOfApplication()
        File.Delete(Path.Combine(dir, "mypath.txt"))
        Dim log = Install($"# COPY=one.txt;{work}/comment.txt

[Other]
COPY=one.txt;{work}/other.txt
[application]
copy=one.txt;{work}/lower.txt
COPY=one.txt;<mypath>/mypath.txt
")
        Assert.Empty(Directory.GetFiles(work))
        Assert.True(File.Exists(Path.Combine(dir, "mypath.txt")))
        Assert.Equal("Installation complete", LastLine(log))
    End Sub

    <Fact>
    Public Sub CdChangesFolderAndEmptyGoesToInstallerFolder()
        Install($"[APPLICATION]
CD={work}
COPY=one.txt;incd.txt
CD=
")
        Assert.True(File.Exists(Path.Combine(work, "incd.txt")))
        Assert.Equal(dir, Directory.GetCurrentDirectory())
    End Sub

    <Fact>
    Public Sub CopyCopiesFolderAndFileOverwritingAndSkipsMissingSource()
        Directory.CreateDirectory(Path.Combine(dir, "tree", "sub"))
        File.WriteAllText(Path.Combine(dir, "tree", "sub", "two.txt"), "two")
        File.WriteAllText(Path.Combine(work, "one.txt"), "old")
        Dim log = Install($"[APPLICATION]
COPY=tree;{work}/tree
COPY=one.txt;{work}/one.txt
COPY=missing;{work}/missing
")
        Assert.Equal("two", File.ReadAllText(Path.Combine(work, "tree", "sub", "two.txt")))
        Assert.Equal("one", File.ReadAllText(Path.Combine(work, "one.txt")))
        Assert.False(File.Exists(Path.Combine(work, "missing")))
        Assert.Equal("Installation complete", LastLine(log))
    End Sub

    <Fact>
    Public Sub EulaShowsTextAndInstallNeedsAgreeThenGoesOn()
        Dim text As String = Nothing
        Dim enabled As New List(Of Boolean)
        Dim log = Install($"[APPLICATION]
EULA=licence.txt
COPY=one.txt;{work}/after.txt
", Sub(f)
       Dim eula = DirectCast(f, frmEula)
       text = eula.txtEula.Text
       enabled.Add(eula.cmdInstall.Enabled)
       eula.chkAgree.Checked = True
       enabled.Add(eula.cmdInstall.Enabled)
       eula.chkAgree.Checked = False
       enabled.Add(eula.cmdInstall.Enabled)
       Agree(eula)
   End Sub)
        Assert.Equal("The terms", text)
        Assert.Equal({False, True, False}, enabled)
        Assert.True(File.Exists(Path.Combine(work, "after.txt")))
        Assert.Equal("Installation complete", LastLine(log))
    End Sub

    <Fact>
    Public Sub EulaCancelOrMissingFileAborts()
        Dim cfg = $"[APPLICATION]
EULA=licence.txt
COPY=one.txt;{work}/after.txt
"
        Dim log = Install(cfg, Sub(f) DirectCast(f, frmEula).cmdCancel.PerformClick())
        Assert.Equal("Installation aborted", LastLine(log))

        ' Even agreeing cannot go on without the licence file.
        log = Install(cfg.Replace("licence.txt", "nolicence.txt"), AddressOf Ok, AddressOf Agree)
        Assert.Equal({"Cannot find EULA file"}, boxes)
        Assert.Equal("Installation aborted", LastLine(log))
        Assert.False(File.Exists(Path.Combine(work, "after.txt")))
    End Sub

    <Fact>
    Public Sub RunWaitsForTheProgramToEnd()
        File.Delete(Path.Combine(dir, "ran.txt"))
        Install($"[APPLICATION]
CD=
RUN=/bin/sh -c ""sleep 1; echo ran > ran.txt""
COPY=ran.txt;{work}/ran.txt
")
        Assert.Equal("ran", File.ReadAllText(Path.Combine(work, "ran.txt")).Trim())
    End Sub

    <Fact>
    Public Sub CloseClosesTheWindow()
        Install("[APPLICATION]")
        main.cmdClose.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub LineWithoutEqualsOrCopyWithoutSemicolonStopsAfterBox()
        For Each bad In {"NOEQUALS", "COPY=one.txt"}
            File.Delete(Path.Combine(work, "before"))
            Install($"[APPLICATION]
COPY=one.txt;{work}/before
{bad}
COPY=one.txt;{work}/after
", AddressOf Ok)
            Assert.True(File.Exists(Path.Combine(work, "before")))
            Assert.True(main.IsDisposed)
        Next
        Assert.Equal({"Format error in qmcfg.dat", "Format error in qmcfg.dat"}, boxes)
        Assert.False(File.Exists(Path.Combine(work, "after")))
    End Sub
End Class
