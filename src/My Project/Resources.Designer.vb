Namespace My.Resources
    ''' <summary>
    ''' The project's resources, read from the embedded Resources.resx.
    ''' </summary>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TestFTP.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The bytes of Resources\test_ftp.txt, the content every test uploads.
        ''' </summary>
        Friend ReadOnly Property test_ftp() As Byte()
            Get
                Return CType(ResourceManager.GetObject("test_ftp"), Byte())
            End Get
        End Property
    End Module
End Namespace
