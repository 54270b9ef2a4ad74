' Renames photos kept in one subfolder per class by asking a web page for each photo's new name
' and copying the photo under that name into a "Face-Import" folder inside the chosen folder.
' Button2 fills the path box from a folder dialog. Button1 checks both boxes, builds the page
' address and walks every subfolder and file, getting each name through
' GetMemberIDClassRoomIDName, which posts form fields through PostRemoteData. Progress goes to
' ListBox1, failures also go to ListBox2, and Label7 shows the latest step and then the error
' count. Source files are only copied, never moved or deleted.
Imports System.IO
Imports System.Web

Public Class Form1

    ''' <summary>
    ''' Starts with an empty path box and a hint in the log, so Button1 refuses to run until a
    ''' folder is chosen.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = ""
        ListBox1.Items.Add("请选择分班照片和机构网址后，点击开始转换按钮开始转换....")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim myPath As String,
            myAddress As String
        myPath = Trim(TextBox1.Text)
        myAddress = Trim(TextBox2.Text)
        If myPath = "" Then
            MessageBox.Show("请输入文件路径....", "温馨提示")
            Exit Sub
        End If
        If myAddress = "" Or myAddress = "http://" Then
            MessageBox.Show("请输入机构网站....", "温馨提示")
            Exit Sub
        End If
        ListBox1.Items.Clear()
        ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：开始本次转换转换....")
        Label7.Text = "" & Now.ToString("HH:mm") & "：开始本次转换转换...."

        ListBox2.Items.Clear()

        Dim myDirectoryList() As String
        ' Only the immediate subfolders are returned, so photos lying directly in the chosen
        ' folder are never converted.
        myDirectoryList = FindDirectoryList(myPath)
        If IsNothing(myDirectoryList) = True Then
            MessageBox.Show("查询目录出错....", "温馨提示")
            Exit Sub
        End If
        If myDirectoryList.Length <= 0 Then
            MessageBox.Show("没有找到目录....", "温馨提示")
            Exit Sub
        End If
        ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：找到如下目录：")
        Label7.Text = "" & Now.ToString("HH:mm") & "：找到目录"
        Dim i As Integer
        For i = 0 To myDirectoryList.Length - 1
            ListBox1.Items.Add("   " & (i + 1).ToString() & "：" & myDirectoryList(i))
        Next

        Dim myMemberUrl As String,
            myNewDirectory As String,
            j As Integer,
            myTitle As String,
            myShortName As String,
            myExtName As String,
            myFullName As String,
            NewFullName As String
        Dim myFileList() As String

        myMemberUrl = Trim(TextBox2.Text)
        If myMemberUrl.ToUpper.StartsWith("HTTP://") = False And myMemberUrl.ToUpper.StartsWith("HTTPS://") = False Then myMemberUrl = "http://" & myMemberUrl
        If myMemberUrl.EndsWith("/") = False Then myMemberUrl = myMemberUrl & "/"
        myMemberUrl = myMemberUrl & "FindFaceFileNameByMemberName.aspx"
        ' The output folder is a subfolder of the chosen folder, so from the second run on it
        ' shows up in myDirectoryList.
        If myPath.EndsWith(Path.DirectorySeparatorChar) = True Then
            myNewDirectory = myPath & "Face-Import"
        Else
            myNewDirectory = myPath & Path.DirectorySeparatorChar & "Face-Import"
        End If
        If Directory.Exists(myNewDirectory) = False Then
            Directory.CreateDirectory(myNewDirectory)
            If Directory.Exists(myNewDirectory) = False Then
                MessageBox.Show("创建目标目录失败：" & myNewDirectory, "温馨提示")
                Exit Sub
            End If
        End If
        ' Counts only files that failed the name or extension check, and this count is the one
        ' Label7 reports at the end.
        Dim myCuo As Integer = 0
        For i = 0 To myDirectoryList.Length - 1
            ' Skips the output folder so earlier results are not sent back through the page. The
            ' substring test is case-sensitive.
            If myDirectoryList(i).Contains(myNewDirectory) = True Then Continue For
            ListBox1.Items.Add(".")
            ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：********转换目录：" & myDirectoryList(i) & "********")
            Label7.Text = "" & Now.ToString("HH:mm") & "：转换目录" & myDirectoryList(i)
            myFileList = Directory.GetFiles(myDirectoryList(i))
            If Not IsNothing(myFileList) Then
                If myFileList.Length > 0 Then
                    ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：找到文件数（" & myFileList.Length.ToString() & "）")
                    ' The class folder's own name, taken after the last separator, is sent as the
                    ' class room name for every file in it.
                    myTitle = myDirectoryList(i).Substring(myDirectoryList(i).LastIndexOf(Path.DirectorySeparatorChar) + 1)
                    For j = 0 To myFileList.Length - 1
                        ' Keeps the file name and drops the folder part, so the split below sees
                        ' only the name.
                        myFullName = myFileList(j).Substring(myFileList(j).LastIndexOf(Path.DirectorySeparatorChar) + 1)
                        ' Only the first two dot-separated pieces are used: "Tom.jpg" sends "Tom"
                        ' to the site and keeps "jpg" as the extension; a name with no dot has none.
                        myShortName = myFullName.Split(New Char() {CChar(".")})(0)
                        ' The extra dot makes sure a second piece exists: "Tom" becomes "Tom." and
                        ' splits to {"Tom", ""}, giving an empty extension instead of an index
                        ' error.
                        myExtName = (myFullName & ".").Split(New Char() {CChar(".")})(1)
                        NewFullName = GetMemberIDClassRoomIDName(myMemberUrl, myTitle, myShortName)
                        ' The reply becomes the file name, so an empty reply or one with
                        ' characters Windows forbids in file names counts as a failure, and so
                        ' does a file with no extension.
                        If String.IsNullOrEmpty(NewFullName) = True OrElse NewFullName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse myExtName = "" Then
                            ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：转换文件（" & myTitle & "：" & myShortName & "）失败")
                            ListBox2.Items.Add("" & Now.ToString("HH:mm") & "：转换文件（" & myTitle & "：" & myShortName & "）失败")
                            myCuo += 1
                            Continue For
                        End If
                        Dim myFileName As String

                        If myNewDirectory.EndsWith(Path.DirectorySeparatorChar) = True Then
                            myFileName = myNewDirectory & NewFullName & "." & myExtName
                        Else
                            myFileName = myNewDirectory & Path.DirectorySeparatorChar & NewFullName & "." & myExtName
                        End If
                        ' Overwrite is on, so a rerun replaces earlier output, and two photos that
                        ' get the same reply name leave only the one copied later.
                        File.Copy(myFileList(j), myFileName, True)
                        ' A failed copy here is logged but not added to myCuo.
                        If File.Exists(myFileName) = True Then
                            ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：转换文件（" & myTitle & "：" & myShortName & "）成功：" & NewFullName & "." & myExtName)
                        Else
                            ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：转换文件（" & myTitle & "：" & myShortName & "）失败，修改文件名失败")
                            ListBox2.Items.Add("" & Now.ToString("HH:mm") & "：转换文件（" & myTitle & "：" & myShortName & "）失败，修改文件名失败")
                        End If
                    Next
                Else
                    ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：没有文件....")
                End If

            Else
                ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：查询文件出错....")
            End If
        Next
        ListBox1.Items.Add(".")
        ListBox1.Items.Add("" & Now.ToString("HH:mm") & "：转换结束....")
        ' A nonzero count means some files are listed in ListBox2 and still need handling by hand.
        If myCuo > 0 Then
            Label7.Text = "" & Now.ToString("HH:mm") & "：转换结束，错误项目：" & myCuo.ToString()
        Else
            Label7.Text = "" & Now.ToString("HH:mm") & "：转换结束，没有出错"
        End If

    End Sub

    ''' <summary>
    ''' Only an OK result changes the path box, and a cancel leaves the previous path in place.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim fd As New FolderBrowserDialog

        fd.Description = "请选择文件路径...."
        If fd.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = fd.SelectedPath
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns "" without any request when the address or member name is empty or the class name is
    ''' Nothing. Spaces and middle dots are removed from the class name, so "一年级 1·班" is sent as
    ''' "一年级1班". Both names are URL-encoded here, and the current local time is sent as a third
    ''' field.
    ''' </summary>
    Public Shared Function GetMemberIDClassRoomIDName(ByVal myAddress As String, myClassRoomName As String, ByVal myMemberName As String) As String
        If String.IsNullOrEmpty(myAddress) = True Or String.IsNullOrEmpty(myMemberName) = True Or IsNothing(myClassRoomName) = True Then Return ""
        myClassRoomName = myClassRoomName.Replace(" ", "").Replace("·", "")
        Dim myNameValueCollection As New System.Collections.Specialized.NameValueCollection
        myNameValueCollection.Add("ClassRoomName", System.Web.HttpUtility.UrlEncode(myClassRoomName))
        myNameValueCollection.Add("MemberName", System.Web.HttpUtility.UrlEncode(myMemberName))
        myNameValueCollection.Add("DateTime", Now.ToString())
        Return PostRemoteData(myAddress, myNameValueCollection)
    End Function

    ''' <summary>
    ''' Posts the fields as a form to the address and decodes the reply bytes as ASCII text. Only a
    ''' WebException is caught, so any other exception reaches the caller.
    ''' </summary>
    Public Shared Function PostRemoteData(ByVal myAddress As String, ByVal myNameValueCollection As System.Collections.Specialized.NameValueCollection) As String
        Using myWebClient As New System.Net.WebClient

            ' Bytes outside ASCII become "?", which is an invalid file-name character, so such a reply
            ' fails the check before copying. A site that can't be reached or answers with an error
            ' gives an empty reply, so the file is listed as a failure and the run goes on.
            Try
                Return System.Text.Encoding.ASCII.GetString(myWebClient.UploadValues(myAddress, myNameValueCollection))
            Catch ex As System.Net.WebException
                Return ""
            End Try
        End Using

    End Function


    ''' <summary>
    ''' Not recursive: subfolders nested below the first level are not listed.
    ''' </summary>
    Private Function FindDirectoryList(ByVal myDirectory As String) As String()
        Return Directory.GetDirectories(myDirectory)
    End Function

End Class
