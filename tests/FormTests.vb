' Drives the real frmQuickRadio, shown, against the RadioTime stand-in in stubs/. Clicks reach the
' form through the controls' own event raisers.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Every form a test opens through Start is kept here so that Dispose can close it after that
    ''' test, even when an assertion fails first.
    ''' </summary>
    Private ReadOnly forms As New List(Of frmQuickRadio)
    ''' <summary>
    ''' The same port is handed to RadioTimeServer.Main as args(0) and written into HomeURL, so the
    ''' form and the server meet on one address.
    ''' </summary>
    Private Const Port As String = "8731"

    ''' <summary>
    ''' Runs once, before the first test. Main loops forever, so the server runs on its own thread.
    ''' IsBackground stops that thread from keeping the test process alive. The one-second sleep
    ''' gives the listener time to start before a form asks for the root.
    ''' </summary>
    Shared Sub New()
        Dim server As New Threading.Thread(Sub() RadioTime.RadioTimeServer.Main({Port}))
        server.IsBackground = True
        server.Start()
        Threading.Thread.Sleep(1000)
        ' Under the test host My.Settings reads no config file, so HomeURL is pointed at the stand-in
        ' here, as src/app.config does for the program.
        Type.GetType("QuickRadio.My.MySettings, QuickRadio").GetProperty("Default").GetValue(Nothing)("HomeURL") = "http://127.0.0.1:" & Port & "/Browse.ashx"
    End Sub

    ''' <summary>
    ''' Runs before each test. Removing the saved key means every test starts with no remembered
    ''' location; False lets the call succeed when the key is absent.
    ''' </summary>
    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree("Software\QuickRadio", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In forms
            form.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Tests such as Start_ShowsTheWholeWindow expect the root to be listed already by the time
    ''' Show returns.
    ''' </summary>
    Private Function Start() As frmQuickRadio
        Dim form As New frmQuickRadio()
        forms.Add(form)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' PerformClick goes through the button's normal Click path, so the form reloads from HomeURL
    ''' whatever location was saved.
    ''' </summary>
    Private Function StartAtHome() As frmQuickRadio
        Dim form As frmQuickRadio = Start()
        CType(form.Controls("butHome"), Button).PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Writes the values the form reads its location from at start: the level index, the names for
    ''' the location bar and the folder paths. Tests pass Unreachable here so that only a later Home
    ''' click can reach the server.
    ''' </summary>
    Private Shared Sub SaveRoot(ByVal path As String)
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\QuickRadio")
        key.SetValue("Index", 0)
        key.SetValue("Names", "Home")
        key.SetValue("Paths", path)
        key.Close()
    End Sub

    ''' <summary>
    ''' Calls a control's protected On* raiser by reflection, so the form's handlers run as they
    ''' would for a real user action.
    ''' </summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal raiser As String, ByVal e As EventArgs)
        control.GetType().GetMethod(raiser, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {e})
    End Sub

    ''' <summary>
    ''' Selects the first item whose text matches exactly and then raises ItemActivate; First throws
    ''' if no item has that text.
    ''' </summary>
    Private Shared Sub Activate(ByVal form As frmQuickRadio, ByVal text As String)
        Dim list As ListView = form.Controls("lstEntry")
        list.Items.Cast(Of ListViewItem)().First(Function(item) item.Text = text).Selected = True
        Raise(list, "OnItemActivate", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Each entry becomes "text:imageIndex". For example, "Music:0" marks a folder and "City FM:1"
    ''' a station.
    ''' </summary>
    Private Shared Function Entries(ByVal form As frmQuickRadio) As String()
        Return CType(form.Controls("lstEntry"), ListView).Items.Cast(Of ListViewItem)().Select(Function(item) item.Text & ":" & item.ImageIndex).ToArray()
    End Function

    Private Shared Function Location(ByVal form As frmQuickRadio) As String()
        Return CType(form.Controls("objLocation"), MenuStrip).Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text).ToArray()
    End Function

    ''' <summary>
    ''' Folders come first with image 0 and stations follow with image 1, in the order the server
    ''' sends them.
    ''' </summary>
    Private Shared ReadOnly Root As String() = {"Music:0", "Talk:0", "Quick News:1", "City FM:1", "Harbour Radio:1"}
    ''' <summary>
    ''' Nothing in these tests listens on port 1, so a fetch from this address fails.
    ''' </summary>
    Private Const Unreachable As String = "http://127.0.0.1:1/Browse.ashx"
    Private Shared ReadOnly Music As String() = {"Jazz:0", "Classical:0", "Classic Rock:1"}

    <Fact>
    Public Sub Start_ShowsTheWholeWindow()
        Dim form As frmQuickRadio = Start()
        Dim list As ListView = form.Controls("lstEntry")
        Assert.Equal("Quick Radio", form.Text)
        Assert.NotNull(form.Icon)
        ' Two images each, at 32 pixels for large icons and 16 for small.
        Assert.Equal({2, 32, 2, 16}, {list.LargeImageList.Images.Count, list.LargeImageList.ImageSize.Width, list.SmallImageList.Images.Count, list.SmallImageList.ImageSize.Width})
        Assert.NotNull(CType(form.Controls("butBack"), Button).Image)
        Assert.NotNull(CType(form.Controls("butHome"), Button).Image)
        Assert.IsType(Of AxWMPLib.AxWindowsMediaPlayer)(form.Controls("Player"))
        Assert.True(form.Controls("lblPowered").Visible)
        ' Nothing saved yet: the first start lists the root.
        Assert.Equal(Root, Entries(form))
        Assert.Equal({"Home"}, Location(form))
    End Sub

    <Fact>
    Public Sub Home_ListsFoldersAboveStationsAndDropsTheRest()
        Dim form As frmQuickRadio = StartAtHome()
        Assert.Equal(Root, Entries(form))
        Assert.Equal({"Home"}, Location(form))
        Assert.Equal("Powered by RadioTime", form.Controls("lblPowered").Text)
        Assert.Equal(Color.Black, form.Controls("lblPowered").ForeColor)
    End Sub

    <Fact>
    Public Sub UnreachableServer_EmptiesTheListAndTurnsTheLabelRed()
        SaveRoot(Unreachable)
        Dim form As frmQuickRadio = Start()
        Assert.Empty(Entries(form))
        Assert.Equal("Powered by RadioTime - Unable to connect to server", form.Controls("lblPowered").Text)
        Assert.Equal(Color.Red, form.Controls("lblPowered").ForeColor)
    End Sub

    <Fact>
    Public Sub OpenFolder_ListsItAndGrowsTheLocationBar()
        Dim form As frmQuickRadio = StartAtHome()
        Activate(form, "Music")
        Assert.Equal(Music, Entries(form))
        Assert.Equal({"Home", "Music"}, Location(form))
    End Sub

    <Fact>
    Public Sub PlayStation_HandsItsUrlToThePlayer()
        Dim form As frmQuickRadio = StartAtHome()
        Activate(form, "City FM")
        Assert.Equal("http://streams.example.org/cityfm.mp3", CType(form.Controls("Player"), AxWMPLib.AxWindowsMediaPlayer).URL)
        ' Playing a station leaves the list where it was.
        Assert.Equal(Root, Entries(form))
    End Sub

    <Fact>
    Public Sub Back_GoesOneLevelUpAndNowhereFromTheRoot()
        Dim form As frmQuickRadio = StartAtHome()
        Activate(form, "Music")
        Activate(form, "Jazz")
        Dim back As Button = form.Controls("butBack")
        back.PerformClick()
        Assert.Equal(Music, Entries(form))
        Assert.Equal({"Home", "Music"}, Location(form))
        ' The first click goes from Music to the root. The second, made at the root, must change
        ' nothing.
        back.PerformClick()
        back.PerformClick()
        Assert.Equal(Root, Entries(form))
        Assert.Equal({"Home"}, Location(form))
    End Sub

    <Fact>
    Public Sub LocationBar_GoesBackToTheClickedLevel()
        Dim form As frmQuickRadio = StartAtHome()
        Activate(form, "Music")
        Activate(form, "Jazz")
        Dim bar As MenuStrip = form.Controls("objLocation")
        ' Item 0 is "Home", so clicking it jumps two levels straight up from Jazz.
        Raise(bar, "OnItemClicked", New ToolStripItemClickedEventArgs(bar.Items(0)))
        Assert.Equal(Root, Entries(form))
        Assert.Equal({"Home"}, Location(form))
    End Sub

    <Fact>
    Public Sub ColumnClick_TogglesTheIconSize()
        Dim list As ListView = Start().Controls("lstEntry")
        Dim small As ImageList = list.SmallImageList
        ' The first click puts the large images into small view; the second restores the original
        ' small list.
        Raise(list, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Same(list.LargeImageList, list.SmallImageList)
        Raise(list, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Same(small, list.SmallImageList)
    End Sub

    <Fact>
    Public Sub Resize_ControlsFollowTheWindow()
        Dim form As frmQuickRadio = Start()
        form.Size = New Size(640, 480)
        Dim list As ListView = form.Controls("lstEntry")
        ' At 640×480 this expects a 300-high, 600-wide list with a 576-wide first column.
        Assert.Equal({form.Height - 180, form.Width - 40, list.Width - 24}, {list.Height, list.Width, list.Columns(0).Width})
        Assert.Equal(list.Bottom + 4, form.Controls("lblPowered").Top)
        Assert.Equal(form.Width - 134, form.Controls("Player").Width)
    End Sub

    <Fact>
    Public Sub Location_IsRememberedAtEveryDepth()
        SaveRoot(Unreachable)
        ' Home replaces the unreachable saved path with HomeURL. Closing then stores it, so the
        ' next start lists the root.
        StartAtHome().Close()
        Assert.Equal(Root, Entries(Start()))

        Dim form As frmQuickRadio = StartAtHome()
        Activate(form, "Music")
        Activate(form, "Jazz")
        ' Closing at Jazz must store all three levels.
        form.Close()
        form = Start()
        Assert.Equal({"Smooth Jazz:1", "Bebop Radio:1"}, Entries(form))
        Assert.Equal({"Home", "Music", "Jazz"}, Location(form))
        ' Back after a restart lands on Music, so every level is restored, not only the last one.
        CType(form.Controls("butBack"), Button).PerformClick()
        Assert.Equal(Music, Entries(form))
    End Sub
End Class
