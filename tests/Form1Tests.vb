''' <summary>
''' Runs the program's start and its three uploads against the FTP server that stubs/ftp-server.sh starts.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' The sixth colon-separated field of the first passwd entry for the ftp user is its home
    ''' directory, where the uploads are expected to land; First throws if no such entry exists.
    ''' </summary>
    Private Shared ReadOnly FtpHome As String =
        File.ReadAllLines("/etc/passwd").First(Function(l) l.StartsWith("ftp:")).Split(":"c)(5)
    Private Shared ReadOnly Resource As Byte() =
        File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "test_ftp.txt"))

    ''' <summary>
    ''' Set on the UI thread by CloseFirstForm and read by the test thread only after Join has
    ''' returned.
    ''' </summary>
    Private opened As Form

    ''' <summary>
    ''' Runs on the first idle pass after a form opens; it unhooks itself first so it fires once,
    ''' and closing that form lets Main return.
    ''' </summary>
    Private Sub CloseFirstForm(sender As Object, e As EventArgs)
        If Application.OpenForms.Count > 0 Then
            RemoveHandler Application.Idle, AddressOf CloseFirstForm
            opened = Application.OpenForms(0)
            opened.Close()
        End If
    End Sub

    <Fact>
    Public Sub StartOpensForm1()
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                AddHandler Application.Idle, AddressOf CloseFirstForm
                Try
                    ' Main is found by reflection with NonPublic included, so it is found even if
                    ' it is not public, and it gets an empty argument array.
                    GetType(Form1).Assembly.GetType("TestFTP.My.MyApplication").
                        GetMethod("Main", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).
                        Invoke(Nothing, {New String() {}})
                Catch ex As Exception
                    failure = ex
                End Try
                ' Also unhooks here in case no form ever opened.
                RemoveHandler Application.Idle, AddressOf CloseFirstForm
            End Sub)
        ' Windows Forms needs a single-threaded apartment.
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(30000))
        Assert.Null(failure)
        Assert.IsType(Of Form1)(opened)
        Assert.Equal("Test FTP", opened.Text)
    End Sub

    ''' <summary>
    ''' Shows Form1, clicks button n at the start of a new second, so no two uploads share a name, and
    ''' pumps messages until text box n is filled. When refused, a file already stands under that name.
    ''' </summary>
    Private Shared Function Click(n As Integer, Optional refused As Boolean = False) As (Text As String, Remote As String)
        ' Lets awaited continuations in the click handler resume on this thread, where DoEvents
        ' below pumps them.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim form As New Form1()
        form.Show()
        ' At 300 ms past the second this sleeps 720 ms, so the click lands about 20 ms into the
        ' next second.
        Thread.Sleep(1020 - Now.Millisecond)
        Dim remote = Path.Combine(FtpHome, "TEST" & Now.ToString("yyyyMMddHHmmss") & ".txt")
        If refused Then File.WriteAllText(remote, "taken")
        DirectCast(form.Controls("cmdTest" & n), Button).PerformClick()
        Dim box = form.Controls("txtTest" & n)
        Dim limit = Now.AddSeconds(30)
        ' Ends on a filled box or after 30 seconds; an empty result then fails the caller's
        ' assertions.
        While box.Text = "" AndAlso Now < limit
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Dim text = box.Text
        form.Close()
        Return (text, remote)
    End Function

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub AsyncUploadSendsResourceBytes(n As Integer)
        Dim result = Click(n)
        Assert.Equal("OK", result.Text)
        Assert.Equal(Resource, File.ReadAllBytes(result.Remote))
    End Sub

    <Fact>
    Public Sub StorSendsTextWithoutByteOrderMark()
        Dim result = Click(3)
        Assert.StartsWith("OK 226", result.Text)
        ' The first three bytes, the byte order mark named in the test, must not reach the server.
        Assert.Equal(Resource.Skip(3).ToArray(), File.ReadAllBytes(result.Remote))
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(3)>
    Public Sub RefusedUploadShowsServerReply(n As Integer)
        Dim result = Click(n, refused:=True)
        ' The server's refusal code must be shown, and the existing file must remain unchanged.
        Assert.Contains("553", result.Text)
        Assert.Equal("taken", File.ReadAllText(result.Remote))
    End Sub
End Class
