''' <summary>
''' Local file cleanup plus FTP transfers built on FtpWebRequest: emptying a folder under the
''' application's startup path, uploading one local file, and creating a remote directory. Each
''' function reports success as a Boolean. Upload shows caught errors through MsgLogBox, while
''' CREATE_FORDER returns False without a message.
''' </summary>
Module M_FTP
    '---------------------------------------------------------------
    'Desc.  : ftp폴더의 파일을 모두 삭제처리 수행
    'Argu   : ftp 폴더명
    'Return : 삭제성공(True) 실패(False)
    'Memo   : M_FTP.FolderFile_Delete("WEB_UP\")
    '---------------------------------------------------------------
    Public Function FolderFile_Delete(ByVal Folder As String) As Boolean

        Dim TempFileStr As String
        Dim TempAllFile As String

        Try
            TempAllFile = Application.StartupPath & "\" & Folder & "\"

            ' Dir called with a path returns the first matching file, and Dir() with no argument
            ' returns the next one, ending with an empty string. Subdirectories are not entered.
            TempFileStr = Dir(TempAllFile, FileAttribute.Normal)
            Do Until TempFileStr = ""
                Kill(TempAllFile & TempFileStr)
                TempFileStr = Dir()
            Loop
            Return True

        Catch TempError As Exception
            ' Any failure, such as a locked file, returns False, and files already deleted stay
            ' deleted.
            Return False
        End Try

    End Function

    '---------------------------------------------------------------
    'Desc.  : ftp파일폴더에 업로드 수행
    'Argu   : Local파일명 FTP서버업로드 경로 ID PW
    'Return : 업로드성공(True) 실패(False)
    '---------------------------------------------------------------
    Public Function Upload(ByVal fileName As String, ByVal uploadUrl As String, ByVal ID As String, ByVal PW As String) As Boolean

        Dim fs As System.IO.FileStream = Nothing
        Dim ftpStream As System.IO.Stream = Nothing
        Dim ftpResponse As System.Net.FtpWebResponse = Nothing

        Try
            'FTP 서버 연결 지정
            Dim reqFTP As System.Net.FtpWebRequest = System.Net.WebRequest.Create(uploadUrl)
            'FTP 서버에 로그온할 때 사용할 자격 증명 설정
            reqFTP.Credentials = New System.Net.NetworkCredential(ID, PW)
            'FTP 메서드
            reqFTP.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            'Proxy
            reqFTP.Proxy = Nothing

            ' The request stream is opened before the local file, so a missing local file raises
            ' an IOException only after the FTP connection exists. The Finally block closes
            ' whatever was opened.
            ftpStream = reqFTP.GetRequestStream()
            fs = System.IO.File.Open(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
            ' An upper bound of 1024 gives a 1025-byte buffer, and the loop copies until Read
            ' returns 0 at end of file.
            Dim buffer As Byte() = New Byte(1024) {}
            Dim readBytes As Integer = 0
            Do
                readBytes = fs.Read(buffer, 0, buffer.Length)
                If readBytes = 0 Then Exit Do
                ftpStream.Write(buffer, 0, readBytes)
            Loop While True
            ' Closing the request stream ends the upload data. GetResponse then waits for the
            ' server's reply and raises WebException on an error status.
            ftpStream.Close()

            ftpResponse = reqFTP.GetResponse()

            Return True

        Catch ex As UriFormatException
            MsgLogBox(ex)
            Return False
        Catch ex As System.IO.IOException
            MsgLogBox(ex)
            Return False
        Catch ex As System.Net.WebException
            MsgLogBox(ex)
            Return False
        Finally
            If Not ftpResponse Is Nothing Then ftpResponse.Close() : ftpResponse = Nothing
            If Not fs Is Nothing Then fs.Close() : fs = Nothing
            If Not ftpStream Is Nothing Then ftpStream.Close() : ftpStream = Nothing
        End Try

    End Function

    '---------------------------------------------------------------
    'Desc.  : ftp폴더에 폴더생성
    'Argu   : FTP서버 폴더 경로 ID PW
    'Return : 생성성공(True) 실패(False)
    '---------------------------------------------------------------
    Public Function CREATE_FORDER(ByVal uploadUrl As String, ByVal ID As String, ByVal PW As String) As Boolean

        Dim fs As System.IO.FileStream = Nothing
        Dim ftpStream As System.IO.Stream = Nothing
        Dim ftpResponse As System.Net.FtpWebResponse = Nothing

        Try
            Dim reqFTP As System.Net.FtpWebRequest = System.Net.WebRequest.Create(uploadUrl)
            reqFTP.Credentials = New System.Net.NetworkCredential(ID, PW)

            ' GetResponse sends the MakeDirectory command. If the server refuses, for example
            ' because the directory already exists, the WebException becomes a plain False.
            reqFTP.Method = System.Net.WebRequestMethods.Ftp.MakeDirectory
            ftpResponse = reqFTP.GetResponse()

            Return True

        Catch ex As UriFormatException
            Return False
        Catch ex As System.IO.IOException
            Return False
        Catch ex As System.Net.WebException
            Return False
        Finally
            If Not ftpResponse Is Nothing Then ftpResponse.Close() : ftpResponse = Nothing
            If Not fs Is Nothing Then fs.Close() : fs = Nothing
            If Not ftpStream Is Nothing Then ftpStream.Close() : ftpStream = Nothing
        End Try

    End Function
End Module
