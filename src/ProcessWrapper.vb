' Wraps a System.Diagnostics.Process: the properties fill in its StartInfo, and Start then
' launches it, optionally raises its priority class and blocks until it exits. The File and
' Arguments setters expand %VAR% environment references whenever a percent sign is present, and
' CommandLine splits one string into those two parts. Start reports launch failures through
' Msg.Show. Once KillAndThrow has been called, Start ends by throwing AbortException, so a kill
' from elsewhere ends a waiting Start with that exception. Set properties before calling Start,
' because most of them write straight into StartInfo.
Imports System.Text.RegularExpressions
Imports Teldelix.UI

Public Class ProcessWrapper : Implements IDisposable
    ''' <summary>
    ''' Only KillAndThrow sets this, and nothing resets it, so every later Start on this instance
    ''' throws AbortException.
    ''' </summary>
    Private ThrowException As Boolean

    Private ProcessValue As New Process()

    Public Property Process() As Process
        Get
            Return ProcessValue
        End Get
        Set(ByVal value As Process)
            ProcessValue = value
        End Set
    End Property

    Private WaitValue As Boolean
    Public Property Wait() As Boolean
        Get
            Return WaitValue
        End Get
        Set(ByVal value As Boolean)
            WaitValue = value
        End Set
    End Property

    ''' <summary>
    ''' Writes into StartInfo.WindowStyle, so it only takes effect if set before Start.
    ''' </summary>
    Public WriteOnly Property Minimized() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                Process.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
            Else
                Process.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            End If
        End Set
    End Property

    ''' <summary>
    ''' Start only assigns PriorityClass when this differs from Normal, and does so after the
    ''' process has launched.
    ''' </summary>
    Private PriorityValue As ProcessPriorityClass = ProcessPriorityClass.Normal
    Public Property Priority() As ProcessPriorityClass
        Get
            Return PriorityValue
        End Get
        Set(ByVal value As ProcessPriorityClass)
            PriorityValue = value
        End Set
    End Property

    Public Property Directory() As String
        Get
            Return Process.StartInfo.WorkingDirectory
        End Get
        Set(ByVal value As String)
            Process.StartInfo.WorkingDirectory = value
        End Set
    End Property

    Public Property File() As String
        Get
            Return Process.StartInfo.FileName
        End Get
        Set(ByVal value As String)
            ' Expansion happens on assignment, so "%TEMP%\x.exe" is stored with the variable
            ' already replaced.
            If value.Contains("%") Then
                Process.StartInfo.FileName = Environment.ExpandEnvironmentVariables(value)
            Else
                Process.StartInfo.FileName = value
            End If
        End Set
    End Property

    Public Property CommandLine() As String
        Get
            ' The file is always quoted: File "a b.exe" with Arguments "-v" gives "a b.exe" in
            ' quotes followed by a space and -v. Empty Arguments leaves a trailing space.
            Return """" & File & """ " & Arguments
        End Get
        Set(ByVal value As String)
            Try
                ' The file is either a run of characters that are neither spaces nor quotes, or
                ' the text up to the first closing quote. The rest, up to a form feed or carriage
                ' return, is the arguments. If nothing matches, both groups are empty strings
                ' rather than an exception.
                Dim match = Regex.Match(value, "((?<file>[^\s""]+)|""(?<file>.+?)"") *(?<args>[^\f\r]*)")
                File = match.Groups("file").Value
                Arguments = match.Groups("args").Value
            Catch
                Throw New Exception("Failed to parse command line: " & value)
            End Try
        End Set
    End Property

    Public Property Arguments() As String
        Get
            Return Process.StartInfo.Arguments
        End Get
        Set(ByVal value As String)
            Process.StartInfo.Arguments = value
            ' Turns each backslash-quote into two backslashes and a quote, for example a\"b
            ' becomes a\\"b.
            If Process.StartInfo.Arguments.Contains("\""") Then Process.StartInfo.Arguments = Process.StartInfo.Arguments.Replace("\""", "\\""")
            ' Environment expansion runs after the escaping above.
            If Process.StartInfo.Arguments.Contains("%") Then Process.StartInfo.Arguments = Environment.ExpandEnvironmentVariables(Process.StartInfo.Arguments)
        End Set
    End Property

    Public Sub KillAndThrow()
        ThrowException = True

        Try
            ' Kill failures, for example when the process never started or has already exited, are
            ' ignored, so the flag stays set regardless.
            Process.Kill()
        Catch
        End Try
    End Sub

    <DebuggerNonUserCode()> _
    Public Sub Start()
        Try
            Process.Start()
        Catch ex As Exception
            Msg.Show(Me.ToString & vbCrLf & vbCrLf & ex.ToString, MsgIcon.Error)

            ' Without the flag, a failed launch only shows the message and Start carries on.
            If ThrowException Then Throw New AbortException()
        End Try

        ' Errors from the priority change or the wait are swallowed. This includes the error when
        ' the launch above failed.
        Try
            If Priority <> ProcessPriorityClass.Normal Then Process.PriorityClass = Priority

            If Wait Then
                Process.WaitForExit()
                ' Close only runs after waiting. Without Wait, the Process stays open until
                ' Dispose.
                Process.Close()
            End If

        Catch : End Try

        If ThrowException Then Throw New AbortException()
    End Sub

    Public Overrides Function ToString() As String
        Return "File: " & File & vbCrLf + "Arguments: " & Arguments
    End Function

    ''' <summary>
    ''' Launches with default priority and without waiting. The instance is not returned.
    ''' </summary>
    Public Shared Sub StartFile(ByVal path As String)
        Dim i As New ProcessWrapper()
        i.File = path
        i.Start()
    End Sub

    Private DisposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.DisposedValue Then
            If disposing Then
                ' Only managed disposal releases the Process, and DisposedValue makes repeated
                ' calls do nothing.
                If Not Process Is Nothing Then Process.Dispose()
            End If
        End If
        Me.DisposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


End Class
