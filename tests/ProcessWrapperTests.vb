''' <summary>
''' Runs real Unix programs through ProcessWrapper and checks what they leave behind. xUnit creates
''' a new instance for each test, so each test gets its own temp directory in Dir. With Wait set,
''' Start blocks until the program ends, so files are read right after it returns. A failing start
''' shows a modal message box, which Dialogs answers from a timer while Start waits. KillAndThrow is
''' called from a second thread to break a waiting Start.
''' </summary>
Public Class ProcessWrapperTests
    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "teldelix-" & Guid.NewGuid.ToString("N"))).FullName

    <Fact>
    Public Sub Start_RunsTheFileInItsDirectoryAndWaits()
        Environment.SetEnvironmentVariable("TELDELIX_BIN", "/bin")
        Using p As New ProcessWrapper()
            p.File = "%TELDELIX_BIN%/sh"
            ' The sleep comes before the two writes, so the files exist afterwards only if Start
            ' really waited for the exit.
            p.Arguments = "-c ""sleep 1; nice > nice.txt; pwd > out.txt"""
            p.Directory = Dir
            p.Priority = ProcessPriorityClass.BelowNormal
            p.Wait = True
            p.Start()
            ' Reading File gives the path with %TELDELIX_BIN% already expanded.
            Assert.Equal("/bin/sh", p.File)
            Assert.Equal(Dir, File.ReadAllText(Path.Combine(Dir, "out.txt")).Trim)
            ' nice prints the niceness the shell inherited. BelowNormal must make it positive.
            Assert.True(CInt(File.ReadAllText(Path.Combine(Dir, "nice.txt"))) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub CommandLine_SplitsQuotedOrPlainFileFromArguments()
        Dim p As New ProcessWrapper()
        ' The quoted file may hold spaces. The three spaces before the arguments are dropped.
        p.CommandLine = """/opt/my tools/x.exe""   -i ""in file.mkv"""
        Assert.Equal("/opt/my tools/x.exe", p.File)
        Assert.Equal("-i ""in file.mkv""", p.Arguments)
        Assert.Equal("File: /opt/my tools/x.exe" & vbCrLf & "Arguments: -i ""in file.mkv""", p.ToString)
        p.CommandLine = "/bin/ls -l"
        Assert.Equal("/bin/ls", p.File)
        Assert.Equal("-l", p.Arguments)
        ' Reading CommandLine quotes the file even when it has no spaces.
        Assert.Equal("""/bin/ls"" -l", p.CommandLine)
    End Sub

    <Fact>
    Public Sub Arguments_DoublesBackslashBeforeQuoteAndExpandsVariables()
        Environment.SetEnvironmentVariable("TELDELIX_ARG", "value")
        Dim p As New ProcessWrapper()
        p.Arguments = """C:\dir\"" %TELDELIX_ARG%"
        ' The backslash before the closing quote is doubled, so it no longer escapes that quote.
        Assert.Equal("""C:\dir\\"" value", p.Arguments)
    End Sub

    <Fact>
    Public Sub Start_OfAMissingFile_ShowsTheErrorAndReturns()
        ' The answer must be armed before Start, because Start blocks in the modal message box.
        Dim shown = Dialogs.AnswerMessageBox()
        Using p As New ProcessWrapper()
            p.File = Path.Combine(Dir, "missing")
            p.Wait = True
            p.Start()
            ' The message is ToString, a blank line, then the exception text.
            Assert.StartsWith(p.ToString & vbCrLf & vbCrLf, shown(0))
            Assert.Contains("Exception", shown(0))
            Assert.Equal("Error", shown(1))
        End Using
    End Sub

    <Fact>
    Public Sub KillAndThrow_MakesTheWaitingStartThrow()
        Using p As New ProcessWrapper()
            p.File = "/bin/sleep"
            p.Arguments = "30"
            p.Wait = True
            Dim killer As New Threading.Thread(Sub()
                                                   Threading.Thread.Sleep(500)
                                                   p.KillAndThrow()
                                               End Sub)
            killer.Start()
            Dim watch = Stopwatch.StartNew
            Assert.Throws(Of AbortException)(Sub() p.Start())
            ' Under 20 seconds proves the 30-second sleep was cut short.
            Assert.True(watch.Elapsed.TotalSeconds < 20)
        End Using
    End Sub

    <Fact>
    Public Sub StartFile_OpensTheFileByItsPath()
        Dim script = Path.Combine(Dir, "open me.sh")
        Dim marker = Path.Combine(Dir, "opened")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        ' The script must be executable to be opened by its path.
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        ProcessWrapper.StartFile(script)
        Dim watch = Stopwatch.StartNew
        ' Polls for up to 10 seconds in 50 ms steps, so the test holds whether or not StartFile
        ' waits.
        While Not File.Exists(marker) AndAlso watch.Elapsed.TotalSeconds < 10
            Threading.Thread.Sleep(50)
        End While
        Assert.True(File.Exists(marker))
    End Sub
End Class
