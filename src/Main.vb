' A Windows Forms installer that finds the Steam folder in the registry when the form is shown. It
' then loads product details and an ordered list of actions from Data\Loader_data.xml in the
' executable's folder, and runs those actions when the install button is clicked. The Shown
' handler fills the shared xmdata document that the click handler later reads, so installing
' depends on that earlier load. Every action path passes through replacetags before use. Progress
' and errors are written to the log text box.
Imports Ionic.Zip
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

Public Class Main

    Dim product_title As String = My.Resources.product_title
    ''' <summary>
    ''' Stays Nothing if the registry lookup fails. replacetags then removes %STEAMINSTALLFOLDER%
    ''' without putting anything in its place, and the deletefile action's GetFiles call throws.
    ''' </summary>
    Public steaminstallpath As String
    Dim temp_path As String
    Dim current_path As String
    Dim productdata_file = My.Resources.data
    ''' <summary>
    ''' Filled in the Shown handler and read on each install click. If loading failed,
    ''' SelectSingleNode returns Nothing and the click handler throws, which its catch logs.
    ''' </summary>
    Dim xmdata As New XmlDataDocument


    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears the log and rewrites the two header lines so they show the current steaminstallpath.
    ''' </summary>
    Public Sub updateinstallpath()
        txt_logbox.Text = String.Empty
        txt_logbox.AppendText("Installer for " & product_title & " Load complete" & Environment.NewLine)
        txt_logbox.AppendText("Current Install Path: " & steaminstallpath & Environment.NewLine)
        txt_logbox.AppendText("----------------------------------------------------------------------------------------------------------------------------" & Environment.NewLine)
    End Sub
    '+++++++++Main Form Load

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txt_logbox.AppendText("Installer for " & product_title & " Load complete" & Environment.NewLine)
        temp_path = System.IO.Path.GetTempPath & "temp_ralsavik\"
        ' CodeBase is a file URI, so LocalPath turns it into a normal path before the folder is
        ' taken.
        current_path = IO.Path.GetDirectoryName(New System.Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase).LocalPath)
    End Sub
    '+++++++++Main Form Shown
    Private Sub frm_main_load_shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Dim regkey As RegistryKey

            ' OpenSubKey returns Nothing when the key is absent, so the next line throws and the
            ' catch logs the failure.
            regkey = Registry.CurrentUser.OpenSubKey("Software\Valve\Steam")
            steaminstallpath = regkey.GetValue("SteamPath")
            ' The registry value uses forward slashes. For example, c:/program files/steam becomes
            ' c:\program files\steam\SteamApps\common\, with a trailing backslash so tagged paths
            ' can join directly.
            steaminstallpath = steaminstallpath.Replace("/"c, "\"c) & "\SteamApps\common\"
            txt_logbox.AppendText("Current Install Path: " & steaminstallpath & Environment.NewLine)
        Catch ex As Exception
            txt_logbox.AppendText("Cant find your steam install path" & Environment.NewLine)
        End Try

        'Get the product data from xml. 
        Try

            ' FileMode.Open throws if the XML is missing, and the second catch reports it.
            Using xmlstream As New FileStream(current_path & "\Data\Loader_data.xml", System.IO.FileMode.Open, System.IO.FileAccess.Read)
                xmdata.Load(xmlstream)
            End Using

            Dim rootdata As XmlNode = xmdata.SelectSingleNode("Installer")
            Dim xdn As XmlNode = rootdata.SelectSingleNode("productdata")

            lbl_title.Text = xdn.SelectSingleNode("producttitle").InnerText
            ' In VB, "\n" is the two characters backslash and n, not a newline, so only that
            ' literal text is removed.
            lbl_desc.Text = xdn.SelectSingleNode("productdesc").InnerText.Replace("\n", String.Empty)

            Dim imgloc As String = xdn.SelectSingleNode("productimage").InnerText
            img_product.Image = Image.FromFile(replacetags(imgloc))

            txt_logbox.AppendText("----------------------------------------------------------------------------------------------------------------------------" & Environment.NewLine)

        Catch ex As Exception
            txt_logbox.AppendText("Failed to load the products config data." & Environment.NewLine)
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub btn_install_click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim RootData As XmlNode
        Try
            RootData = xmdata.SelectSingleNode("Installer")

            Dim arrayactions As XmlNode = RootData.SelectSingleNode("Actions")
            ' The button is not re-enabled here, even when an action fails.
            Button1.Enabled = False
            ' ChildNodes also counts XML comments. A comment has no Attributes, so it is skipped.
            txt_logbox.AppendText("There are " & arrayactions.ChildNodes.Count & " Actions to run." & Environment.NewLine)
            ' The index also counts skipped comment nodes. With a comment first, the first real
            ' action is logged as action 2.
            For i As Integer = 0 To arrayactions.ChildNodes.Count - 1


                Dim act As XmlNode = arrayactions.ChildNodes.Item(i)
                If act.NodeType = XmlNodeType.Comment Then Continue For

                ' A missing actiontype attribute throws and stops the remaining actions, while the
                ' earlier ones stay done.
                Dim atype As String = act.Attributes("actiontype").Value()

                txt_logbox.AppendText("Running action " & i + 1 & " ")
                ' An unknown actiontype runs nothing and only logs its number.
                If atype = "extract" Then

                    Dim srcfile As String = act.Attributes("src").Value()
                    Dim destpath As String = act.Attributes("dest").Value()

                    txt_logbox.AppendText("-> extract file ")

                    Using zipf As ZipFile = ZipFile.Read(replacetags(srcfile))
                        Dim e1 As ZipEntry
                        For Each e1 In zipf
                            ' Existing files are replaced, and the next line clears attributes
                            ' such as read-only on each extracted file.
                            e1.Extract(replacetags(destpath), ExtractExistingFileAction.OverwriteSilently)
                            IO.File.SetAttributes(replacetags(destpath) & "\" & e1.FileName, FileAttributes.Normal)
                        Next e1
                    End Using

                ElseIf atype = "managepermissions" Then
                    Dim srcloc As String = act.Attributes("src").Value()
                    Dim destpath As String = act.Attributes("dest").Value()

                    txt_logbox.AppendText("-> managing permissions for file ")

                    Using zipf As ZipFile = ZipFile.Read(replacetags(srcloc))
                        Dim e1 As ZipEntry
                        For Each e1 In zipf
                            e1.Extract(replacetags(destpath), ExtractExistingFileAction.OverwriteSilently)
                            IO.File.SetAttributes(replacetags(destpath) & "\" & e1.FileName, FileAttributes.Normal)
                        Next e1
                    End Using




                ElseIf atype = "copyfile" Then

                    Dim srcfile As String = act.Attributes("src").Value()
                    Dim destpath As String = act.Attributes("dest").Value()

                    txt_logbox.AppendText("-> copy file. ")
                    If IO.File.Exists(replacetags(srcfile)) Then
                        ' dest must be a full file name. An existing file there is overwritten.
                        IO.File.Copy(replacetags(srcfile), replacetags(destpath), True)
                    Else
                        ' A missing source only shows a message, and the loop goes on to the next
                        ' action.
                        MsgBox("Failed to find the file" & replacetags(srcfile) & ".")
                    End If

                ElseIf atype = "createzip" Then
                    ' For createzip, loc names the folder to pack and src names the zip to write.
                    Dim srcfolder As String = act.Attributes("loc").Value()
                    Dim destfile As String = act.Attributes("src").Value()

                    txt_logbox.AppendText("-> create zip file.")
                    Using zpro As New ZipFile
                        ' The empty directory path puts the folder's contents at the zip root.
                        zpro.AddDirectory(replacetags(srcfolder), String.Empty)
                        zpro.Save(replacetags(destfile))
                        zpro.Dispose()
                    End Using
                    ' The source folder is removed only after Save has written the zip.
                    deleteFolder(replacetags(srcfolder))

                ElseIf atype = "deletefile" Then

                    txt_logbox.AppendText("-> deleting files. ")


                    ' This action reads no attributes. It deletes every *.old file anywhere under
                    ' the Steam common folder.
                    For Each file As String In IO.Directory.GetFiles(steaminstallpath, "*.old", IO.SearchOption.AllDirectories)
                        IO.File.Delete(file)

                        System.Console.WriteLine(file)
                    Next file
                End If

                txt_logbox.AppendText(Environment.NewLine)

            Next i
            txt_logbox.AppendText("Install complete.")
        Catch ex As Exception
            txt_logbox.AppendText("Something went wrong during install." & Environment.NewLine)
            txt_logbox.AppendText(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the two tags for real paths. For example, %APPFILEPATH%Data\pack.zip becomes the
    ''' executable's folder followed by \Data\pack.zip.
    ''' </summary>
    Public Function replacetags(ByVal value As String)
        Dim appurl As Uri = New Uri(System.Reflection.Assembly.GetExecutingAssembly.CodeBase)
        Dim appfilepath As String = IO.Path.GetDirectoryName(appurl.LocalPath)

        value = value.Replace("%APPFILEPATH%", appfilepath & "\")
        value = value.Replace("%STEAMINSTALLFOLDER%", steaminstallpath)
        Return value
    End Function

    ''' <summary>
    ''' Empties the folder depth first: files, then subfolders by recursion, then the folder itself.
    ''' This is needed because Directory.Delete without the recursive flag throws on a non-empty
    ''' folder.
    ''' </summary>
    Private Sub deleteFolder(ByVal path As String)
        If IO.Directory.Exists(path) Then
            For Each file As String In System.IO.Directory.GetFiles(path)
                System.IO.File.Delete(file)

            Next
            For Each subDirectory As String In System.IO.Directory.GetDirectories(path)
                deleteFolder(subDirectory)


            Next subDirectory
            System.IO.Directory.Delete(path)


        End If

    End Sub

    Private Sub contact_click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' ShowDialog blocks this form until the contact window closes.
        contactform.ShowDialog()
    End Sub
End Class
