Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

'Runs the installer window under a message loop, as the program does, with a temporary Steam folder
'registered the way the Steam stand-in (stubs/steam.sh) registers it.
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' CreateSubKey opens the key or creates it, so a machine without Steam still gets a key to
    ''' write to. Field initializers run in order before New, so the old value is read before the
    ''' constructor overwrites it.
    ''' </summary>
    Private ReadOnly steamkey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Valve\Steam")
    ''' <summary>
    ''' This is Nothing when no SteamPath value existed, and Dispose then deletes the value instead
    ''' of restoring it.
    ''' </summary>
    Private ReadOnly oldsteampath As Object = steamkey.GetValue("SteamPath")
    ''' <summary>
    ''' A random name under the temp folder gives each test instance its own fake Steam folder,
    ''' which Dispose removes with all its contents.
    ''' </summary>
    Private ReadOnly steam As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly common As String = Path.Combine(steam, "SteamApps", "common")
    Private ReadOnly datafile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "Loader_data.xml")
    ''' <summary>
    ''' The shipped data file is read at construction so that tests which rewrite or delete it get
    ''' it back in Dispose.
    ''' </summary>
    Private ReadOnly shippeddata As String = File.ReadAllText(datafile)
    'What each message box or dialog said (a message box's text, else the form's name), in order.
    Private ReadOnly dialogs As New List(Of String)

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts with a fresh folder and
    ''' registry value.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(common)
        steamkey.SetValue("SteamPath", steam)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WriteData(shippeddata)
        ' Passing False lets DeleteValue skip a value that is already gone, as after
        ' StartWithoutSteamValueSaysSo.
        If oldsteampath Is Nothing Then steamkey.DeleteValue("SteamPath", False) Else steamkey.SetValue("SteamPath", oldsteampath)
        steamkey.Close()
        Directory.Delete(steam, True)
    End Sub

    'Starts the window with start; once its Shown handler has run, act runs and the window
    'closes. Each other form that opens meanwhile (a message box, a dialog) is noted and closed by a
    'second timer, as a timer does not tick again while its own handler waits in a modal loop.
    Private Sub Run(start As Action, act As Action(Of ZaldaTo.Main))
        ' These locals are set by the timer handlers, which tick on this same thread inside
        ' start's message loop, so no locking is needed.
        Dim acted = False, shown = False, failure As Exception = Nothing
        'The window the program shows: My.Forms' default instance, on this thread.
        Dim window = ZaldaTo.My.MyProject.Forms.Main
        ' act waits for Shown, so the Load handler's log output is complete when act reads it.
        AddHandler window.Shown, Sub() shown = True
        ' Forms timers tick only while this thread pumps messages, which happens inside start.
        Dim closer As New Timer With {.Interval = 100}, actor As New Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                ' ToList takes a snapshot because Close removes forms from OpenForms during the
                ' loop.
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) TypeOf o IsNot ZaldaTo.Main).ToList()
                    ' A private msgbox_text field is read only if the form's type has one;
                    ' otherwise the null-conditional gives Nothing and the form's name is
                    ' recorded, such as "contactform".
                    Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
                    dialogs.Add(If(text, f.Name))
                    f.Close()
                Next
            End Sub
        AddHandler actor.Tick,
            Sub()
                ' Until Shown fires, the timer keeps ticking and returning.
                If Not shown Then Return
                ' Stopping first keeps act from running twice.
                actor.Stop()
                acted = True
                ' The exception is held so the window still closes and the loop ends; it is
                ' rethrown after start returns.
                Try
                    act(window)
                Catch ex As Exception
                    failure = ex
                End Try
                ' Closing the main form ends Application.Run, which lets start return.
                window.Close()
            End Sub
        closer.Start()
        actor.Start()
        start()
        ' Disposing stops both timers, so they cannot tick in a later test's message loop.
        closer.Dispose()
        actor.Dispose()
        If failure IsNot Nothing Then Throw failure
        ' This fails when the loop ended before the window was ever shown.
        Assert.True(acted)
    End Sub

    Private Sub Run(act As Action(Of ZaldaTo.Main))
        ' Application.Run gets the same default instance that Run captured as window.
        Run(Sub() Application.Run(ZaldaTo.My.MyProject.Forms.Main), act)
    End Sub

    Private Sub WriteData(text As String)
        File.WriteAllText(datafile, text)
    End Sub

    Private ReadOnly Property InstallPath As String
        Get
            ' For example, /tmp/x/SteamApps/common becomes \tmp\x\SteamApps\common\, the form the
            ' log header shows.
            Return common.Replace("/"c, "\"c) & "\"
        End Get
    End Property

    <Fact>
    Public Sub StartShowsHeaderPathAndProduct()
        ' The entry point is invoked with no arguments, so startup runs as at launch and starts
        ' its own message loop.
        Run(Sub() GetType(ZaldaTo.Main).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}),
            Sub(window)
                Assert.StartsWith("Installer for ZaldaTo Load complete" & Environment.NewLine &
                                  "Current Install Path: " & InstallPath & Environment.NewLine & "-----", window.txt_logbox.Text)
                Assert.Equal("ZaldaTo", window.lbl_title.Text)
                Assert.Equal("Installs the ZaldaTo files into your Steam library folder.", window.lbl_desc.Text)
                Assert.NotNull(window.img_product.Image)
            End Sub)
        Assert.Empty(dialogs)
    End Sub

    <Fact>
    Public Sub StartWithoutSteamValueSaysSo()
        ' The constructor always set this value, so the delete cannot miss it.
        steamkey.DeleteValue("SteamPath")
        Run(Sub(window) Assert.Contains("Cant find your steam install path", window.txt_logbox.Text))
    End Sub

    <Fact>
    Public Sub StartWithoutDataFileSaysSoInLogAndMessageBox()
        File.Delete(datafile)
        Run(Sub(window) Assert.Contains("Failed to load the products config data.", window.txt_logbox.Text))
        Assert.Contains("Loader_data.xml", Assert.Single(dialogs))
    End Sub

    <Fact>
    Public Sub UpdateInstallPathWritesHeaderAgain()
        Run(Sub(window)
                window.steaminstallpath = "\new\path\"
                ' The header replaces the whole log text and ends with a line of 124 dashes.
                window.updateinstallpath()
                Assert.Equal("Installer for ZaldaTo Load complete" & Environment.NewLine & "Current Install Path: \new\path\" &
                             Environment.NewLine & New String("-"c, 124) & Environment.NewLine, window.txt_logbox.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ContactIconOpensContactDialogModally()
        Run(Sub(window)
                ' OnClick is protected, so it is invoked by reflection to raise Click on the
                ' picture box without a mouse.
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window.PictureBox1, {EventArgs.Empty})
                'The click returns only once the dialog has been closed.
                Assert.Equal({"contactform"}, dialogs)
                Assert.True(window.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub InstallRunsShippedActionsOnSteamFolder()
        Dim nested = Path.Combine(common, "Other", "sub", "save.old")
        Directory.CreateDirectory(Path.GetDirectoryName(nested))
        File.WriteAllText(nested, "")
        Run(Sub(window)
                window.Button1.PerformClick()
                Assert.Contains("There are 5 Actions to run.", window.txt_logbox.Text)
                Assert.EndsWith("Install complete.", window.txt_logbox.Text)
                Assert.False(window.Button1.Enabled)
            End Sub)
        Dim product = Path.Combine(common, "ZaldaTo")
        Assert.Equal("ZaldaTo files." & vbLf, File.ReadAllText(Path.Combine(product, "ZaldaTo.txt")))
        Assert.Equal("installed=1" & vbLf, File.ReadAllText(Path.Combine(product, "ZaldaTo.cfg")))
        Using zip = Ionic.Zip.ZipFile.Read(Path.Combine(product, "backup.zip"))
            ' Sorting makes the comparison independent of the order of entries in the archive.
            Assert.Equal({"ZaldaTo.old", "ZaldaTo.txt"}, zip.EntryFileNames.OrderBy(Function(n) n))
        End Using
        Assert.False(Directory.Exists(Path.Combine(product, "backup")))
        Assert.Empty(Directory.GetFiles(common, "*.old", SearchOption.AllDirectories))
        Assert.Empty(dialogs)
    End Sub

    <Fact>
    Public Sub InstallGoesOnPastMissingCopySourceAndStopsAtThrowingAction()
        ' Everything before <Actions> is kept, and four actions are added. Action 1 copies a
        ' missing file, which opens one dialog and continues. Action 2 writes a.cfg. Action 3
        ' extracts a missing zip and stops the install, so action 4 never writes b.cfg.
        WriteData(shippeddata.Substring(0, shippeddata.IndexOf("<Actions>")) &
            "<Actions><action actiontype=""copyfile"" src=""%APPFILEPATH%Data\none.cfg"" dest=""%STEAMINSTALLFOLDER%none.cfg"" />" &
            "<action actiontype=""copyfile"" src=""%APPFILEPATH%Data\ZaldaTo.cfg"" dest=""%STEAMINSTALLFOLDER%a.cfg"" />" &
            "<action actiontype=""extract"" src=""%APPFILEPATH%Data\none.zip"" dest=""%STEAMINSTALLFOLDER%"" />" &
            "<action actiontype=""copyfile"" src=""%APPFILEPATH%Data\ZaldaTo.cfg"" dest=""%STEAMINSTALLFOLDER%b.cfg"" /></Actions></Installer>")
        Run(Sub(window)
                window.Button1.PerformClick()
                Assert.Contains("Running action 3 -> extract file Something went wrong during install.", window.txt_logbox.Text)
                Assert.DoesNotContain("Install complete.", window.txt_logbox.Text)
            End Sub)
        Assert.StartsWith("Failed to find the file", Assert.Single(dialogs))
        Assert.True(File.Exists(Path.Combine(common, "a.cfg")))
        Assert.False(File.Exists(Path.Combine(common, "b.cfg")))
    End Sub
End Class
