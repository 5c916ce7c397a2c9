''' <summary>
''' Runs an install script read from qmcfg.dat in the program's folder, line by line inside Load.
''' Blank and # lines are skipped, [name] lines set the section, and key=value lines under
''' APPLICATION change directory, copy, show the licence form or run a command. MyPath, value and
''' abort are module fields shared with the licence form, which may set abort. Each step is logged
''' to the commentary box.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim mysec As String
        Dim i As Integer
        Dim sr As IO.StreamReader
        Dim line As String

        mysec = ""

        ' Shown early so the log is visible while the script runs during Load.
        Me.Visible = True     'Make form object visible

        abort = False

        'Determine the current path
        MyPath = My.Application.Info.DirectoryPath

        If Not System.IO.File.Exists(MyPath + "\qmcfg.dat") Then
            MsgBox("Cannot find qmcfg.dat", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Installation Error")
            Exit Sub
        End If

        sr = New IO.StreamReader(MyPath + "\qmcfg.dat")

        line = sr.ReadLine()
        Do While Not line Is Nothing
            If (line <> "") And (Strings.Left(line, 1) <> "#") Then
                ' For "[Setup]", i is 7 and Mid takes 5 characters, giving section SETUP; keys
                ' below are compared as written, without upper-casing.
                If Strings.Left(line, 1) = "[" And InStr(line, "]") > 0 Then
                    i = InStr(line, "]")
                    mysec = UCase$(Mid$(line, 2, i - 2))
                Else 'Not a section
                    ' The line is split at the first =, so "RUN=a.exe x=1" gives key RUN and value
                    ' "a.exe x=1".
                    i = InStr(line, "=")
                    If (i = 0) Then
                        MsgBox("Format error in qmcfg.dat", MsgBoxStyle.Exclamation)
                        Dispose()
                        Exit Sub
                    End If
                    key = Strings.Left(line, i - 1)
                    value = Mid$(line, i + 1)
                    'See if we must substitute in the path
                    If InStr(line, "<") Then
                        ' Only the first <mypath> is replaced.
                        Substitute(value, "<mypath>", MyPath)
                    End If
                    Select Case mysec
                        Case "APPLICATION"
                            Select Case key
                                Case "CD"
                                    If value = "" Then value = MyPath
                                    ChDir(value)
                                Case "COPY"
                                    ' For "bin;C:\qm", the source is MyPath\bin and the
                                    ' destination is C:\qm as written; existing files are
                                    ' overwritten.
                                    i = InStr(value, ";")
                                    If (i = 0) Then
                                        MsgBox("Format error in qmcfg.dat", MsgBoxStyle.Exclamation)
                                        Dispose()
                                        Exit Sub
                                    End If
                                    Dim s, d As String
                                    s = MyPath + "\" + Strings.Left(value, i - 1)
                                    d = Mid$(value, i + 1)
                                    commentary("Copying " + s + "...")
                                    If My.Computer.FileSystem.DirectoryExists(s) Then
                                        My.Computer.FileSystem.CopyDirectory(s, d, True)
                                    ElseIf My.Computer.FileSystem.FileExists(s) Then
                                        My.Computer.FileSystem.CopyFile(s, d, True)
                                    End If
                                    commentary("...Done")
                                Case "EULA" 'Load and display EULA file
                                    commentary("Checking licence agreement...")
                                    ' The licence form reads value as its file name under MyPath.
                                    frmEula.ShowDialog()
                                    commentary("...Done")
                                Case "RUN"
                                    commentary("Running " + value + "...")
                                    ' Waits until the started program exits before reading the
                                    ' next line.
                                    Shell(value, vbNormalFocus, True)
                                    commentary("...Done")
                            End Select
                    End Select
                End If
            End If
            ' Checked after every line, so a cancelled licence stops the script before its next
            ' line.
            If abort Then
                sr.Close()
                commentary("Installation aborted")
                Exit Sub
            End If
            line = sr.ReadLine()
        Loop

        sr.Close()

        commentary("Installation complete")

    End Sub

    Private Sub commentary(ByVal s As String)
        If txtCommentary.Text = "" Then
            txtCommentary.Text = s
        Else
            txtCommentary.Text = txtCommentary.Text + vbCrLf + s
        End If
        ' Moves the caret to the end so the newest line stays in view; Refresh repaints at once
        ' because Load does not return between steps.
        txtCommentary.SelectionStart = 99999
        txtCommentary.Refresh()
        Me.Refresh()
    End Sub

    Private Sub Substitute(ByRef s As String, ByVal tag As String, ByVal value As String)
        Dim i As Integer

        i = InStr(s, tag)
        If i Then
            ' With MyPath C:\inst, "<mypath>\x" gives i 1 and result C:\inst\x.
            s = Strings.Left(s, i - 1) + value + Mid$(s, i + Len(tag))
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
