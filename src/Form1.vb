' Uploads one embedded resource to an FTP server in three ways and shows each result in the text
' box beside its button. For every test, the click handler builds credentials and a timestamped
' name, then writes the resource to a temp file. Tests 1 and 2 start an asynchronous upload and
' pass the temp path as user state, so that their completion handlers can delete the file. Test 3
' sends the bytes itself through a blocking FtpWebRequest and deletes the file before sending.
Imports System.Net
Imports System.IO
Imports System.Text

Public Class Form1
    ''' <summary>
    ''' WithEvents ties webClient1_UploadFileCompleted to whatever client this field holds;
    ''' reassigning it on a later click detaches the handler from the earlier client.
    ''' </summary>
    Private WithEvents webClient1 As WebClient = Nothing
    ''' <summary>
    ''' Same wiring as webClient1, but the client type puts its FTP requests in passive mode.
    ''' </summary>
    Private WithEvents webClient2 As MyWebClient = Nothing

    ''' <summary>
    ''' Starts the upload and returns at once; the outcome is reported later by
    ''' webClient1_UploadFileCompleted.
    ''' </summary>
    Private Sub cmdTest1_Click(sender As Object, e As EventArgs) Handles cmdTest1.Click
        Dim tmpFilename As String
        Dim fsok As FileStream
        Dim bwok As BinaryWriter
        Dim u As Uri
        Dim nc As NetworkCredential

        Try
            txtTest1.Clear()
            ' Define UTF8 Unicode Encoding
            Dim myUTF8Encoding As New UTF8Encoding()
            ' Use method GetString to decode a byte array containing Unicode characters.
            ' It take a System.Byte() array in input and print a System.String that display the 
            ' Unicode values successfully.
            Dim user As String = myUTF8Encoding.GetString(New Byte() {102, 116, 112})
            Dim password As String = myUTF8Encoding.GetString(myUTF8Encoding.GetBytes("FTP_PASSWORD"))

            ' Builds "TEST" plus a four-digit year and two digits each for month, day, hour,
            ' minute and second, giving 14 digits; two clicks in the same second produce the same
            ' name.
            tmpFilename = "TEST" & Now.Year.ToString("0000") &
                Now.Month.ToString("00") &
                Now.Day.ToString("00") &
                Now.Hour.ToString("00") &
                Now.Minute.ToString("00") &
                Now.Second.ToString("00")

            ' The remote name gets ".txt" while the local temp file keeps the bare name.
            u = New Uri(String.Format("ftp://ftp.server.example/{0}.txt", tmpFilename))

            nc = New NetworkCredential(user, password)

            webClient1 = New System.Net.WebClient
            webClient1.Credentials = nc

            ' GetTempPath returns a path that ends in a directory separator, so plain
            ' concatenation forms a valid file path.
            Dim tmpFile As String = System.IO.Path.GetTempPath & tmpFilename
            fsok = New FileStream(tmpFile, FileMode.Create)
            bwok = New BinaryWriter(fsok)

            ' The writer and stream are closed before the upload starts, so the file is complete
            ' on disk when WebClient opens it.
            bwok.Write(My.Resources.test_ftp)
            bwok.Flush()
            bwok.Close()
            fsok.Close()
            fsok.Dispose()

            ' A Nothing method lets WebClient choose its default FTP upload command; the temp path
            ' is passed as user state so the completion handler knows which file to delete.
            webClient1.UploadFileAsync(u, Nothing, tmpFile, tmpFile)

        Catch ex As Exception
            ' Only errors raised before the transfer starts land here; transfer failures arrive
            ' through e.Error in the completion handler.
            txtTest1.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The temp file is deleted before the error check, so it is removed whether the upload
    ''' succeeded or failed.
    ''' </summary>
    Private Sub webClient1_UploadFileCompleted(sender As Object, e As UploadFileCompletedEventArgs) Handles webClient1.UploadFileCompleted
        File.Delete(e.UserState)
        If e.Error IsNot Nothing Then
            txtTest1.Text = e.Error.Message
        Else
            txtTest1.Text = "OK"
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the first test, but uses MyWebClient so the transfer runs in passive mode.
    ''' </summary>
    Private Sub cmdTest2_Click(sender As Object, e As EventArgs) Handles cmdTest2.Click
        Dim tmpFilename As String
        Dim fsok As FileStream
        Dim bwok As BinaryWriter
        Dim u As Uri
        Dim nc As NetworkCredential

        Try
            txtTest2.Clear()
            ' Define UTF8 Unicode Encoding
            Dim myUTF8Encoding As New UTF8Encoding()
            ' Use method GetString to decode a byte array containing Unicode characters.
            ' It take a System.Byte() array in input and print a System.String that display the 
            ' Unicode values successfully.
            Dim user As String = myUTF8Encoding.GetString(New Byte() {102, 116, 112})
            Dim password As String = myUTF8Encoding.GetString(myUTF8Encoding.GetBytes("FTP_PASSWORD"))

            tmpFilename = "TEST" & Now.Year.ToString("0000") &
                Now.Month.ToString("00") &
                Now.Day.ToString("00") &
                Now.Hour.ToString("00") &
                Now.Minute.ToString("00") &
                Now.Second.ToString("00")

            u = New Uri(String.Format("ftp://ftp.server.example/{0}.txt", tmpFilename))

            nc = New NetworkCredential(user, password)

            webClient2 = New MyWebClient
            webClient2.Credentials = nc

            Dim tmpFile As String = System.IO.Path.GetTempPath & tmpFilename
            fsok = New FileStream(tmpFile, FileMode.Create)
            bwok = New BinaryWriter(fsok)

            bwok.Write(My.Resources.test_ftp)
            bwok.Flush()
            bwok.Close()
            fsok.Close()
            fsok.Dispose()

            webClient2.UploadFileAsync(u, Nothing, tmpFile, tmpFile)
        Catch ex As Exception
            txtTest2.Text = ex.Message
        End Try
    End Sub

    Private Sub webClient2_UploadFileCompleted(sender As Object, e As UploadFileCompletedEventArgs) Handles webClient2.UploadFileCompleted
        File.Delete(e.UserState)
        If e.Error IsNot Nothing Then
            txtTest2.Text = e.Error.Message
        Else
            txtTest2.Text = "OK"
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole transfer synchronously, so the form stays unresponsive until the server
    ''' replies or an error is thrown.
    ''' </summary>
    Private Sub cmdTest3_Click(sender As Object, e As EventArgs) Handles cmdTest3.Click
        Dim tmpFilename As String
        Dim fsok As FileStream
        Dim bwok As BinaryWriter
        Dim u As Uri
        Dim nc As NetworkCredential
        Dim fwq As FtpWebRequest
        Dim srok As StreamReader
        Dim b As Byte()
        Dim stream As Stream
        Dim response As FtpWebResponse

        Try
            txtTest3.Clear()
            ' Define UTF8 Unicode Encoding
            Dim myUTF8Encoding As New UTF8Encoding()
            ' Use method GetString to decode a byte array containing Unicode characters.
            ' It take a System.Byte() array in input and print a System.String that display the 
            ' Unicode values successfully.
            Dim user As String = myUTF8Encoding.GetString(New Byte() {102, 116, 112})
            Dim password As String = myUTF8Encoding.GetString(myUTF8Encoding.GetBytes("FTP_PASSWORD"))

            tmpFilename = "TEST" & Now.Year.ToString("0000") &
                Now.Month.ToString("00") &
                Now.Day.ToString("00") &
                Now.Hour.ToString("00") &
                Now.Minute.ToString("00") &
                Now.Second.ToString("00")

            u = New Uri(String.Format("ftp://ftp.server.example/{0}.txt", tmpFilename))

            nc = New NetworkCredential(user, password)

            ' WebRequest.Create returns an FtpWebRequest for an ftp URI, which is what makes this
            ' cast succeed.
            fwq = CType(System.Net.WebRequest.Create(u), FtpWebRequest)
            fwq.UsePassive = True
            fwq.Method = "STOR"
            fwq.Credentials = nc

            Dim tmpFile As String = System.IO.Path.GetTempPath & tmpFilename
            fsok = New FileStream(tmpFile, FileMode.Create)
            bwok = New BinaryWriter(fsok)

            bwok.Write(My.Resources.test_ftp)
            bwok.Flush()
            bwok.Close()
            fsok.Close()
            fsok.Dispose()

            ' The file is decoded as text and re-encoded as UTF-8, so the bytes sent are that
            ' UTF-8 form; the temp file is deleted before any network traffic.
            srok = New StreamReader(tmpFile)
            b = System.Text.Encoding.UTF8.GetBytes(srok.ReadToEnd)
            srok.Close()
            File.Delete(tmpFile)

            ' ContentLength must be set before GetRequestStream, and the stream must be closed
            ' before GetResponse, which finishes the STOR and returns the server's reply.
            fwq.ContentLength = b.Length
            stream = fwq.GetRequestStream
            stream.Write(b, 0, b.Length)
            stream.Close()

            response = CType(fwq.GetResponse, FtpWebResponse)
            txtTest3.Text = "OK " & response.StatusDescription

            response.Close()
        Catch ex As Exception
            ' Server rejections surface here as exceptions from GetRequestStream or GetResponse.
            txtTest3.Text = ex.Message
        End Try
    End Sub
End Class
