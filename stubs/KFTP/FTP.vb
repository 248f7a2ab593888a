' Stand-in for KFTP, the outside FTP client library that DiffTracker was built against and that no
' registry serves. Only the members that Form1 calls are here; FluentFTP does the FTP work. Remote
' paths come with "\" from Form1 and are sent with "/".
Imports FluentFTP

Public Class FTP

    Public Enum ConnectionModes
        Passive
        Active
    End Enum

    Private client As FtpClient
    Private lastResponse As String = ""

    ''' <summary>
    ''' Connects and logs in. False when the server refuses the login or cannot be reached;
    ''' GetLastInternetResponse then tells why.
    ''' </summary>
    Public Function ConnectToServer(ByVal host As String, ByVal port As Integer, ByVal mode As ConnectionModes, ByVal user As String, ByVal password As String) As Boolean
        client = New FtpClient(host, user, password, port)
        client.Config.DataConnectionType = If(mode = ConnectionModes.Active, FtpDataConnectionType.AutoActive, FtpDataConnectionType.AutoPassive)
        Try
            client.Connect()
            Return True
        Catch ex As Exception
            lastResponse = If(client.LastReply.Code, "") & " " & If(client.LastReply.Message, ex.Message)
            Return False
        End Try
    End Function

    Public Function GetLastInternetResponse() As String
        If client IsNot Nothing AndAlso client.IsConnected Then Return client.LastReply.Code & " " & client.LastReply.Message
        Return lastResponse
    End Function

    Public Sub SetWorkingDir(ByVal path As String)
        client.SetWorkingDirectory(ToFtpPath(path))
    End Sub

    Public Sub CreateDirectory(ByVal name As String)
        client.CreateDirectory(ToFtpPath(name))
    End Sub

    Public Sub PutFile(ByVal localPath As String, ByVal remotePath As String)
        client.UploadFile(localPath, ToFtpPath(remotePath), FtpRemoteExists.Overwrite, True)
    End Sub

    Public Sub CloseConnection()
        client.Disconnect()
    End Sub

    ''' <summary>
    ''' The folders in the working folder, after "..", the parent entry.
    ''' </summary>
    Public Function GetDirectoryList() As String()
        Dim names As New List(Of String) From {".."}
        names.AddRange(ListNames(FtpObjectType.Directory))
        Return names.ToArray()
    End Function

    Public Function GetFileList() As String()
        Return ListNames(FtpObjectType.File).ToArray()
    End Function

    Private Function ListNames(ByVal type As FtpObjectType) As List(Of String)
        Dim names As New List(Of String)
        For Each item As FtpListItem In client.GetListing()
            If item.Type = type Then names.Add(item.Name)
        Next
        Return names
    End Function

    Private Function ToFtpPath(ByVal path As String) As String
        Return path.Replace("\", "/")
    End Function

End Class
