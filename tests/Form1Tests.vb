''' <summary>
''' Checks Form1 against the stub institution site, started in-process on a free loopback port. One
''' test calls GetMemberIDClassRoomIDName directly. The other builds a temporary folder of class
''' subfolders holding named photos, drives the form through its controls, and reads back
''' Face-Import, ListBox2 and Label7. The stub must be running before Button1 is clicked, and the
''' Finally block stops it and deletes the folder.
''' </summary>
Public Class Form1Tests

    <Fact>
    Public Sub EmptyMemberNameReturnsEmptyWithoutCallingTheSite()
        ' Nothing listens on port 1, so a call to the site would throw.
        Assert.Equal("", Form1.GetMemberIDClassRoomIDName("http://127.0.0.1:1/FindFaceFileNameByMemberName.aspx", "大一班", ""))
    End Sub

    <Fact>
    Public Sub ConvertCopiesKnownPhotosUnderTheirSiteNamesAndListsTheRest()
        ' Binding to port 0 lets the OS pick a free port, which is released at once so the stub
        ' can take it.
        Dim myFreePort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        myFreePort.Start()
        Dim myPort As Integer = CType(myFreePort.LocalEndpoint, Net.IPEndPoint).Port
        myFreePort.Stop()
        Dim mySite = InstitutionSite.Program.Start(myPort, "")
        Dim myPath As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Keys are photo paths under the temporary folder and values are the expected names in
        ' Face-Import; an empty value marks a photo expected to be listed as a failure.
        Dim myPhotos As New Dictionary(Of String, String) From {
            {Path.Combine("大一班", "张三.jpg"), "1001_11.jpg"}, {Path.Combine("大一班", "李四.png"), "1002_11.png"},
            {Path.Combine("分园 · 大二班", "孙七.jpg"), "1003_12.jpg"}, {Path.Combine("school", "王五.jpg"), "1005_1.jpg"},
            {Path.Combine("大一班", "赵六.jpg"), ""}, {Path.Combine("分园 · 大二班", "周八"), ""}}
        For Each myPhoto In myPhotos
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(myPath, myPhoto.Key)))
            ' Each file holds its own key, so reading a copy back shows which source photo it came
            ' from.
            File.WriteAllText(Path.Combine(myPath, myPhoto.Key), myPhoto.Key)
        Next
        Dim myForm As New Form1
        Try
            myForm.Show()
            myForm.Controls("TextBox1").Text = myPath
            myForm.Controls("TextBox2").Text = "127.0.0.1:" & myPort.ToString()
            ' Clicking twice checks that a second run still leaves four files and two errors
            ' rather than adding to the first run's results.
            For myRun As Integer = 1 To 2
                CType(myForm.Controls("Button1"), Button).PerformClick()
                For Each myPhoto In myPhotos
                    If myPhoto.Value <> "" Then Assert.Equal(myPhoto.Key, File.ReadAllText(Path.Combine(myPath, "Face-Import", myPhoto.Value)))
                Next
                Assert.Equal(4, Directory.GetFiles(Path.Combine(myPath, "Face-Import")).Length)
                Dim myErrors = CType(myForm.Controls("ListBox2"), ListBox).Items
                Assert.Equal(2, myErrors.Count)
                Assert.Contains(myErrors.Cast(Of String)(), Function(myError) myError.EndsWith("：转换文件（大一班：赵六）失败"))
                Assert.Contains(myErrors.Cast(Of String)(), Function(myError) myError.EndsWith("：转换文件（分园 · 大二班：周八）失败"))
                Assert.EndsWith("错误项目：2", myForm.Controls("Label7").Text)
            Next
            ' Nothing listens on port 1: every photo is listed as a failure and the run ends.
            myForm.Controls("TextBox2").Text = "127.0.0.1:1"
            CType(myForm.Controls("Button1"), Button).PerformClick()
            Assert.Equal(myPhotos.Count, CType(myForm.Controls("ListBox2"), ListBox).Items.Count)
            Assert.EndsWith("错误项目：" & myPhotos.Count.ToString(), myForm.Controls("Label7").Text)
        Finally
            myForm.Close()
            mySite.Stop()
            Directory.Delete(myPath, True)
        End Try
    End Sub

End Class
