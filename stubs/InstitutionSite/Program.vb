' Stands in for the institution's website, which cannot be had here: it answers
' FindFaceFileNameByMemberName.aspx with <MemberID>_<ClassRoomID> from a roster file.
Public Module Program

    Sub Main(ByVal args() As String)
        Dim myPort As Integer = If(args.Length > 0, CInt(args(0)), 8090)
        Dim myRoster As String = If(args.Length > 1, args(1), "")
        Start(myPort, myRoster)
        Console.WriteLine("http://127.0.0.1:" & myPort.ToString() & "/ 已启动，按 Ctrl+C 退出....")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Reads the roster (the sample beside this program when the path is empty) and serves
    ''' http://127.0.0.1:myPort/ on a background thread.
    ''' </summary>
    Public Function Start(ByVal myPort As Integer, ByVal myRosterPath As String) As HttpListener
        If myRosterPath = "" Then myRosterPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "roster.csv")
        Dim myRoster As New Dictionary(Of String, String)
        For Each myLine As String In File.ReadAllLines(myRosterPath, System.Text.Encoding.UTF8).Skip(1)
            Dim myFields() As String = myLine.Split(","c)
            If myFields.Length >= 4 Then myRoster(myFields(2).Trim() & vbTab & myFields(3).Trim()) = myFields(0).Trim() & "_" & myFields(1).Trim()
        Next
        Dim myListener As New HttpListener
        myListener.Prefixes.Add("http://127.0.0.1:" & myPort.ToString() & "/")
        myListener.Start()
        Dim myThread As New Threading.Thread(Sub() Serve(myListener, myRoster))
        myThread.IsBackground = True
        myThread.Start()
        Return myListener
    End Function

    Private Sub Serve(ByVal myListener As HttpListener, ByVal myRoster As Dictionary(Of String, String))
        Do While myListener.IsListening
            Dim myContext As HttpListenerContext
            Try
                myContext = myListener.GetContext()
            Catch ex As HttpListenerException
                Exit Do
            End Try
            Dim myReply As String = ""
            If myContext.Request.HttpMethod = "POST" AndAlso myContext.Request.Url.AbsolutePath.EndsWith("/FindFaceFileNameByMemberName.aspx") Then
                Dim myBody As String = New StreamReader(myContext.Request.InputStream).ReadToEnd()
                ' The client encodes both names before the form encoding, so each is decoded twice.
                Dim myForm = System.Web.HttpUtility.ParseQueryString(myBody)
                Dim myKey As String = System.Web.HttpUtility.UrlDecode(myForm("ClassRoomName")) & vbTab & System.Web.HttpUtility.UrlDecode(myForm("MemberName"))
                If myRoster.ContainsKey(myKey) Then myReply = myRoster(myKey)
            Else
                myContext.Response.StatusCode = 404
            End If
            Dim myBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(myReply)
            myContext.Response.OutputStream.Write(myBytes, 0, myBytes.Length)
            myContext.Response.Close()
        Loop
    End Sub

End Module
