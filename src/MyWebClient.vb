' Makes every FTP request this WebClient creates use passive mode before handing it back.
Imports System
Imports System.Net

Public Class MyWebClient
    Inherits WebClient
    Private req As FtpWebRequest

    Protected Overrides Function GetWebRequest(ByVal address As System.Uri) As System.Net.WebRequest
        req = DirectCast(MyBase.GetWebRequest(address), FtpWebRequest)
        req.UsePassive = True
        Return req
    End Function
End Class
