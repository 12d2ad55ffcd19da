''' <summary>
''' Browses a tree of outline XML documents fetched by URL. It lists "link" entries above "audio"
''' entries, opens links as a deeper level and sends audio URLs to Player. The route from Home is a
''' stack held in objName/objPath, with varPath as the top index. ItemActivate pushes, butBack pops,
''' butHome resets and objLocation jumps; each then reloads the URL at varPath and rebuilds the
''' breadcrumb strip through RefreshLocation. The stack is restored from the registry on Load before
''' the first LoadURL and saved on Disposed.
''' </summary>
Public Class frmQuickRadio
    ''' <summary>
    ''' Slots 0 to 127 give 128 levels; entries above varPath are leftovers from earlier routes and
    ''' are ignored.
    ''' </summary>
    Dim objPath(127) As String
    Dim objName(127) As String
    Dim varPath As Integer = 0

    Private Sub frmQuickRadio_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        SaveSettings()
    End Sub
    Private Sub frmPocketRadio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()
        ' LoadSettings must run first so that objPath(varPath) holds the restored location rather
        ' than Nothing.
        LoadURL(objPath(varPath))
        RefreshLocation()
    End Sub
    Private Sub LoadURL(ByVal strURL As String)
        lstEntry.Items.Clear()
        ' Lets the cleared list repaint before xmlDoc.Load blocks on the network.
        Application.DoEvents()
        Dim xmlDoc As New Xml.XmlDocument
        Dim objListItem As ListViewItem
        Dim objLinks As Xml.XmlNodeList
        Dim xmlElm As Xml.XmlElement
        Try
            xmlDoc.Load(strURL)
            xmlElm = xmlDoc.DocumentElement()
            objLinks = xmlElm.GetElementsByTagName("outline")
            ' Two passes over the same nodes: pass 0 adds only links and pass 1 only audio, so
            ' folders always list above streams whatever the document order.
            For i As Integer = 0 To 1
                For j As Integer = 0 To objLinks.Count - 1
                    objListItem = New ListViewItem()
                    ' An outline missing its text, URL or type attribute throws on .Value and is
                    ' skipped here without stopping the other entries.
                    Try
                        objListItem.Text = objLinks(j).Attributes("text").Value
                        objListItem.Tag = objLinks(j).Attributes("URL").Value
                        If objLinks(j).Attributes("type").Value = "link" And i = 0 Then
                            objListItem.ImageIndex = 0
                            lstEntry.Items.Add(objListItem)
                        End If
                        If objLinks(j).Attributes("type").Value = "audio" And i = 1 Then
                            objListItem.ImageIndex = 1
                            lstEntry.Items.Add(objListItem)
                        End If
                    Catch exp As Exception
                        'SKIP
                    End Try
                Next
            Next
            lblPowered.Text = "Powered by RadioTime"
            lblPowered.ForeColor = Color.Black
        Catch exp As Exception
            lblPowered.Text = "Powered by RadioTime - Unable to connect to server"
            lblPowered.ForeColor = Color.Red
        End Try
    End Sub

    Private Sub lstEntry_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstEntry.ColumnClick
        ' Each header click swaps between the two image lists.
        Select Case lstEntry.SmallImageList.Equals(ilRadioSmall)
            Case True
                lstEntry.SmallImageList = ilRadioLarge
            Case False
                lstEntry.SmallImageList = ilRadioSmall
        End Select
    End Sub

    Private Sub lstEntry_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntry.ItemActivate
        ' ImageIndex 0 marks a link. At varPath 2, activating a link fills slot 3 and loads it;
        ' audio only sets Player.URL and leaves the stack unchanged.
        If lstEntry.Items.Item(lstEntry.SelectedIndices(0)).ImageIndex = 0 Then
            varPath = varPath + 1
            objName(varPath) = lstEntry.Items.Item(lstEntry.SelectedIndices(0)).Text
            objPath(varPath) = lstEntry.Items.Item(lstEntry.SelectedIndices(0)).Tag
            LoadURL(objPath(varPath))
        Else
            Player.URL = lstEntry.Items.Item(lstEntry.SelectedIndices(0)).Tag
        End If
        RefreshLocation()
    End Sub

    Private Sub frmQuickRadio_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        lstEntry.Height = Me.Height - 180
        lstEntry.Width = Me.Width - 40
        lstEntry.Columns(0).Width = lstEntry.Width - 24
        lblPowered.Top = lstEntry.Top + lstEntry.Height + 4
        Player.Width = Me.Width - 134
    End Sub

    Private Sub butBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBack.Click
        ' At Home there is no level to pop.
        If varPath = 0 Then Exit Sub
        varPath = varPath - 1
        If varPath < 0 Then varPath = 0
        LoadURL(objPath(varPath))
        RefreshLocation()
    End Sub

    Private Sub RefreshLocation()
        objLocation.Items.Clear()
        For i As Integer = 0 To varPath
            objLocation.Items.Add(objName(i))
            objLocation.Items(i).Tag = objPath(i)
            ' Name stores the level index as text, so objLocation_ItemClicked can make that level
            ' the top of the stack.
            objLocation.Items(i).Name = i
        Next
    End Sub

    Private Sub butHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butHome.Click
        varPath = 0
        objName(varPath) = "Home"
        objPath(varPath) = My.Settings.HomeURL
        LoadURL(objPath(varPath))
        RefreshLocation()
    End Sub

    Private Sub objLocation_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles objLocation.ItemClicked
        ' The Name string converts implicitly to an integer, and the levels above it are dropped
        ' from the route.
        varPath = e.ClickedItem.Name
        LoadURL(objPath(varPath))
        RefreshLocation()
    End Sub
    Private Sub LoadSettings()
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuickRadio")
        ' With no default given, a missing value returns Nothing, which converts to 0 (Home).
        varPath = key.GetValue("Index")
        ' Split yields only as many elements as were saved, so the ReDim Preserve lines below grow
        ' both arrays back to 128 slots. For example, "Home|Jazz" gives two elements before
        ' padding.
        objName = Split(key.GetValue("Names", "Home"), "|")
        objPath = Split(key.GetValue("Paths", My.Settings.HomeURL), "|")
        ReDim Preserve objName(127)
        ReDim Preserve objPath(127)
        key.Close()
    End Sub
    Private Sub SaveSettings()
        Dim strNames As String = objName(0)
        Dim strPaths As String = objPath(0)
        Dim key As Microsoft.Win32.RegistryKey
        key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\QuickRadio")
        key.SetValue("Index", varPath)
        ' Only levels 0 through varPath are joined with "|". At varPath 1 the saved names are
        ' objName(0) & "|" & objName(1).
        For i As Integer = 1 To varPath
            strNames = strNames & "|" & objName(i)
            strPaths = strPaths & "|" & objPath(i)
        Next
        key.SetValue("Names", strNames)
        key.SetValue("Paths", strPaths)
        key.Close()
    End Sub
    Private Sub lstEntry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEntry.SelectedIndexChanged
    End Sub

End Class
