Imports System.IO
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own instance, so the constructor and Dispose run around every test; parallel
''' runs are switched off because all tests share the two files, the process PATH and
''' NET_SEND_INBOX.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ' The files Form1 reads and writes, named as Form1 names them.
    Private ReadOnly pcFile As String = Application.StartupPath + "..\pc.txt"
    Private ReadOnly logFile As String = Application.StartupPath + "..\log.txt"
    ''' <summary>
    ''' Kept in a field rather than only returned, so Dispose can close the form even when a test
    ''' created it inside CloseBoxes.
    ''' </summary>
    Private form As Form1

    Public Sub New()
        ' Clearing both files first means no lines left by an earlier or failed test can fill the
        ' lists; File.Delete does not throw when the file is absent.
        File.Delete(pcFile)
        File.Delete(logFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stays Nothing when a test fails before calling Start.
        If form IsNot Nothing Then form.Dispose()
        File.Delete(pcFile)
        File.Delete(logFile)
    End Sub

    Private Function Start() As Form1
        form = New Form1
        ' Show raises Load, and the lists checked in StartFillsListsFromFilesAndDisablesSend are
        ' already filled once Start returns.
        form.Show()
        Return form
    End Function

    ' Raises a control's event the way Windows Forms does, through its protected On... method.
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' GetMethod matches the parameter type exactly, so e must be of the type the On... method
        ' declares: KeyPressEventArgs for OnKeyPress, plain EventArgs for OnDoubleClick and
        ' OnMouseHover.
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(control, New Object() {e})
    End Sub

    ' Runs the action while a timer closes each message box it shows; returns "caption: text" per box.
    Private Shared Function CloseBoxes(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, and the modal loop of a shown message box
        ' keeps pumping messages, so the handler runs while the box still blocks the action.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' ToList takes a copy first because closing a box changes OpenForms during the
                ' loop; the caption is public, but the text comes from a private field.
                For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                    Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                    ' For example, caption "WinSend" and text "Max. Anzahl Zeichen erreicht" give
                    ' the single entry expected by ReachingTheMaximumLengthShowsOneBox.
                    texts.Add(box.Text & ": " & CStr(text))
                    box.Close()
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Disposed in Finally so a throwing action does not leave the timer closing boxes in
            ' later tests.
            timer.Dispose()
        End Try
        Return texts
    End Function

    <Fact>
    Public Sub StartFillsListsFromFilesAndDisablesSend()
        File.WriteAllLines(pcFile, {"pc-alpha", "pc-beta"})
        File.WriteAllLines(logFile, {"An: pc-alpha: Hallo am: 01.01.2005"})
        Dim f = Start()
        Assert.Equal({"pc-alpha", "pc-beta"}, f.lbHost.Items.Cast(Of String)())
        Assert.Equal({"An: pc-alpha: Hallo am: 01.01.2005"}, f.lbLog.Items.Cast(Of String)())
        Assert.Equal("v" & Application.ProductVersion, f.Label3.Text)
        Assert.False(f.btnSend.Enabled)
    End Sub

    <Fact>
    Public Sub StartWithoutFilesLeavesListsEmptyAndShowsNoBox()
        ' If Start showed an error box for the missing files, it would be recorded here instead of
        ' blocking the test.
        Dim boxes = CloseBoxes(Sub() Start())
        Assert.Empty(boxes)
        Assert.Empty(form.lbHost.Items)
        Assert.Empty(form.lbLog.Items)
    End Sub

    <Fact>
    Public Sub SendIsEnabledOnlyWithHostAndMessageAndXClearsTheMessage()
        Dim f = Start()
        f.txtHost.Text = "pc-alpha"
        Assert.False(f.btnSend.Enabled)
        f.txtMsg.Text = "Hallo"
        Assert.True(f.btnSend.Enabled)
        f.btnClearMsg.PerformClick()
        Assert.Equal("", f.txtMsg.Text)
        Assert.False(f.btnSend.Enabled)
        f.txtMsg.Text = "Hallo"
        f.txtHost.Text = ""
        Assert.False(f.btnSend.Enabled)
    End Sub

    <Fact>
    Public Sub ReachingTheMaximumLengthShowsOneBox()
        Dim f = Start()
        ' All 255 characters arrive as one Text change, and exactly one box is expected.
        Dim boxes = CloseBoxes(Sub() f.txtMsg.Text = New String("x"c, 255))
        Assert.Equal({"WinSend: Max. Anzahl Zeichen erreicht"}, boxes)
    End Sub

    <Fact>
    Public Sub HostListIsAddedRemovedReloadedAndSavedOnClose()
        Dim f = Start()
        f.txtHost.Text = "pc-alpha"
        ' The file read just below shows that adding saves the list at once.
        f.MenuItem1.PerformClick()
        f.txtHost.Text = "pc-beta"
        f.MenuItem1.PerformClick()
        Assert.Equal({"pc-alpha", "pc-beta"}, File.ReadAllLines(pcFile))

        f.lbHost.SelectedIndex = 0
        Assert.Equal("pc-alpha", f.txtHost.Text)
        ' Double-clicking removes the selected host and rewrites the file straight away.
        Raise(f.lbHost, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal({"pc-beta"}, f.lbHost.Items.Cast(Of String)())
        Assert.Equal({"pc-beta"}, File.ReadAllLines(pcFile))

        File.WriteAllLines(pcFile, {"pc-gamma", "pc-delta"})
        ' Button1 replaces the list with the file's current contents.
        f.Button1.PerformClick()
        Assert.Equal({"pc-gamma", "pc-delta"}, f.lbHost.Items.Cast(Of String)())

        f.lbHost.Items.Add("pc-epsilon")
        ' With the file gone, the lines read after Close can come only from saving on close.
        File.Delete(pcFile)
        f.Close()
        Assert.Equal({"pc-gamma", "pc-delta", "pc-epsilon"}, File.ReadAllLines(pcFile))
    End Sub

    <Fact>
    Public Sub HostListThatCannotBeSavedShowsABoxOnRemoveAndClose()
        File.WriteAllLines(pcFile, {"pc-alpha"})
        Dim f = Start()
        File.Delete(pcFile)
        ' A directory at the file's path makes every write fail, which forces the error path.
        Directory.CreateDirectory(pcFile)
        Try
            f.lbHost.SelectedIndex = 0
            Dim boxes = CloseBoxes(Sub() Raise(f.lbHost, "OnDoubleClick", EventArgs.Empty))
            Assert.StartsWith("Fehler: Konnte PCs nicht speichern", Assert.Single(boxes))
            ' The host leaves the list even though saving it failed.
            Assert.Empty(f.lbHost.Items)
            boxes = CloseBoxes(Sub() f.Close())
            Assert.StartsWith("Fehler: Konnte PCs nicht speichern", Assert.Single(boxes))
        Finally
            ' Removed here because Dispose only deletes files, and later tests would find a
            ' directory where the file belongs.
            Directory.Delete(pcFile)
        End Try
    End Sub

    <Fact>
    Public Sub SendTooltipNamesTheHost()
        Dim f = Start()
        ' The tooltip text is set on hover from the current host, so it changes after txtHost
        ' changes.
        Raise(f.btnSend, "OnMouseHover", EventArgs.Empty)
        Assert.Equal("Kein Hostname angegeben", f.ToolTip1.GetToolTip(f.btnSend))
        f.txtHost.Text = "pc-alpha"
        Raise(f.btnSend, "OnMouseHover", EventArgs.Empty)
        Assert.Equal("Sendet Nachricht an: pc-alpha", f.ToolTip1.GetToolTip(f.btnSend))
    End Sub

    <Fact>
    Public Sub TypingInTheComboSelectsTheFirstMatchForOvertyping()
        Dim f = Start()
        Dim key As New KeyPressEventArgs("B"c)
        Raise(f.ComboBox1, "OnKeyPress", key)
        Assert.Equal("Beenden", f.ComboBox1.Text)
        ' "B" selects the first match, "Beenden", and highlights the rest from index 1, so the
        ' next key overwrites "eenden".
        Assert.Equal("eenden", f.ComboBox1.SelectedText)
        Assert.True(key.Handled)
    End Sub

    <Fact>
    Public Sub LogViewListsTheLogFileInOrder()
        File.WriteAllLines(logFile, {"An: pc-alpha: Eins am: 01.01.2005", "An: pc-beta: Zwei am: 02.01.2005"})
        Start().Button2.PerformClick()
        ' Button2 opens the log window; Single fails if none or more than one is open.
        Dim logView = Application.OpenForms.OfType(Of frmLog)().Single()
        Assert.Equal({"An: pc-alpha: Eins am: 01.01.2005", "An: pc-beta: Zwei am: 02.01.2005"}, logView.lbLogView.Items.Cast(Of String)())
        logView.Dispose()
    End Sub

    ' Puts stubs/ first on this process's PATH, so that Shell finds the stand-in net.exe, and
    ' gives it a fresh inbox file.
    Private Shared Function UseNetStub() As String
        ' Four levels up from the test output directory.
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim inbox = Path.GetTempFileName()
        ' GetTempFileName creates the file, so deleting it leaves a unique path that exists only
        ' once the stub writes to it.
        File.Delete(inbox)
        Environment.SetEnvironmentVariable("NET_SEND_INBOX", inbox)
        Return inbox
    End Function

    <Fact>
    Public Sub SendDeliversTheMessageAndLogsIt()
        Dim inbox = UseNetStub()
        Dim f = Start()
        f.txtHost.Text = "pc-alpha"
        f.txtMsg.Text = "Hallo Welt"
        Dim boxes = CloseBoxes(Sub() f.btnSend.PerformClick())
        Assert.Equal({"Gesendet: Nachricht wurde an den Empfänger gesendet!"}, boxes)
        ' The test polls for up to ten seconds because delivery finishes on its own after the
        ' click.
        Dim deadline = Date.Now.AddSeconds(10)
        Do Until File.Exists(inbox) OrElse Date.Now > deadline
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal({"pc-alpha: Hallo Welt"}, File.ReadAllLines(inbox))
        Dim entry = Assert.Single(f.lbLog.Items.Cast(Of String)())
        Assert.StartsWith("An: pc-alpha: Hallo Welt am: ", entry)
        ' The log file line matches the list entry exactly.
        Assert.Equal({entry}, File.ReadAllLines(logFile))
    End Sub

    <Theory>
    <InlineData("pc alpha")>
    <InlineData("/pc-alpha")>
    Public Sub SendRefusesABadHostAndStillLogs(ByVal host As String)
        Dim inbox = UseNetStub()
        Dim f = Start()
        f.txtHost.Text = host
        f.txtMsg.Text = "Hallo Welt"
        Dim boxes = CloseBoxes(Sub() f.btnSend.PerformClick())
        Assert.Equal({"Fehler: Konnte Nachricht nicht senden, Grund:" & vbNewLine & vbNewLine & "Ungültiger Hostname"}, boxes)
        ' Allows time for a wrongly started send to write the inbox before its absence is checked.
        Threading.Thread.Sleep(500)
        Assert.False(File.Exists(inbox))
        Assert.StartsWith("An: " & host & ": Hallo Welt am: ", Assert.Single(File.ReadAllLines(logFile)))
    End Sub
End Class
