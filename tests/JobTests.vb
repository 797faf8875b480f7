Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Security.Principal
Imports System.Threading
Imports Xunit

' The jobs of the program through its own forms: frmMain and ChooseIP are the default instances that
' the program shows, and cmd and netsh are the stand-ins in stubs/, which keep the settings they are
' given in $temp/netsh/<adapter>.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Scratch folder that the shared constructor exports as the "temp" variable and that every
    ''' test instance deletes and recreates, so kept settings and saved .ip files never carry over
    ''' from one test to the next.
    ''' </summary>
    Private Shared ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "app-tests")
    Private ReadOnly Main As frmMain

    ''' <summary>
    ''' Runs once before any test: it walks up from the test binaries to the nearest folder holding
    ''' "stubs" and puts that folder first on PATH, joined with ":", so commands the program starts
    ''' by name are found there before any other copy.
    ''' </summary>
    Shared Sub New()
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs"))
            ' BaseDirectory ends with a separator, and GetDirectoryName("/a/b/") returns "/a/b",
            ' the same folder, so without the trim the loop would never climb a level.
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("temp", Temp)
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts with an empty Temp folder,
    ''' the real Windows identity as principal and a frmMain default instance that the last Dispose
    ''' cleared.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(Temp) Then Directory.Delete(Temp, True)
        Directory.CreateDirectory(Temp)
        Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Main = My.MyProject.Forms.frmMain
    End Sub

    ''' <summary>
    ''' Setting a My.Forms default instance to Nothing disposes it, so the next test's first access
    ''' builds a fresh form instead of reusing rows, selection and labels left from this one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        My.MyProject.Forms.ChooseIP = Nothing
        My.MyProject.Forms.frmMain = Nothing
    End Sub

    ' Shows the main window and opens "Select a new IP" for its first row, as the Change IP button does.
    Private Function OpenChooseIP() As ChooseIP
        Main.Show()
        ' A row must be selected first; with no selection the button only reports "You must select
        ' an Adapter" and opens no dialog.
        Main.LstAdapters.Items(0).Selected = True
        Main.buttonChangeIP.PerformClick()
        Return My.MyProject.Forms.ChooseIP
    End Function

    ' Chooses or types an entry of the dialog and clicks its Change IP button.
    Private Function SetIP(choice As String, Optional fileName As String = Nothing) As List(Of String)
        Dim dialog = OpenChooseIP()
        dialog.cmbIP.Text = choice
        Return Answering(fileName, Sub() dialog.buttonSetIP.PerformClick())
    End Function

    ' Clicks while a timer answers the dialogs that the program opens: a message box is closed and its
    ' caption returned; a file dialog gets fileName, or Cancel where fileName is Nothing.
    Private Function Answering(fileName As String, click As Action) As List(Of String)
        Dim captions As New List(Of String)
        ' A Windows.Forms timer ticks on the UI thread, so its handler still runs inside the modal
        ' loop of any message box or file dialog that click opens; it keeps ticking until the
        ' Using block ends after click returns.
        Using answer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler answer.Tick,
                Sub()
                    ' The open forms are copied into a list first because closing one changes
                    ' Application.OpenForms while it is being walked.
                    For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If form.GetType().Name = "MessageBoxForm" Then
                            captions.Add(form.Text)
                            form.Close()
                        ElseIf form.GetType().Name = "DialogForm" Then
                            ' The file-name box is taken as the dialog's editable DropDown-style
                            ' combo box.
                            form.Controls.OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                            CType(If(fileName Is Nothing, form.CancelButton, form.AcceptButton), Button).PerformClick()
                        End If
                    Next
                End Sub
            answer.Start()
            click()
        End Using
        ' Captions are in the order the boxes closed; an empty list means no message box appeared.
        Return captions
    End Function

    Private Function KeptSettings() As String()
        ' Reads the file kept for the first listed adapter; each holds three lines, address, dns
        ' and wins, and the read throws if no command has written one.
        Return File.ReadAllLines(Path.Combine(Temp, "netsh", Main.LstAdapters.Items(0).Text))
    End Function

    <Fact>
    Sub ListsTheAdaptersThatAreUpWithAnIPv4Address()
        Main.Show()
        Dim expected = From nic In NetworkInterface.GetAllNetworkInterfaces()
                       Where nic.OperationalStatus = OperationalStatus.Up AndAlso Not nic.Name.ToLower.Contains("wireless")
                       From address In nic.GetIPProperties.UnicastAddresses
                       Where address.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork AndAlso address.Address.ToString <> "127.0.0.1"
                       Select nic.Name & " " & address.Address.ToString & " " & address.IPv4Mask.ToString & " " & nic.GetPhysicalAddress.ToString
        Assert.NotEmpty(expected)
        Assert.Equal(expected, From row As ListViewItem In Main.LstAdapters.Items
                               Select row.Text & " " & row.SubItems(2).Text & " " & row.SubItems(5).Text & " " & row.SubItems(3).Text)
    End Sub

    <Fact>
    Sub WarnsAUserWhoIsNotAnAdministrator()
        Main.Show()
        Assert.False(Main.lblAdminWarning.Visible)
        ' A GenericPrincipal with no roles is not in the administrator role; calling the load
        ' handler directly repeats the check with it.
        Thread.CurrentPrincipal = New GenericPrincipal(New GenericIdentity("user"), {})
        Main.frmMain_Load(Nothing, Nothing)
        Assert.True(Main.lblAdminWarning.Visible)
        Assert.Contains("administrator", Main.lblAdminWarning.Text)
        Assert.False(Main.LstAdapters.Enabled)
    End Sub

    <Fact>
    Sub RefreshKeepsTheSelectedAdapterWhenTheRowsAboveItChange()
        Main.Show()
        Dim adapter = Main.LstAdapters.Items(0).Text
        ' An adapter listed above it at the last refresh has gone down since.
        Main.LstAdapters.Items.Insert(0, New ListViewItem("gone"))
        Main.LstAdapters.Items(1).Selected = True
        ' Messages are pumped for at most 10 seconds, until a refresh replaces the inserted "gone"
        ' row; the selection must then follow the adapter's name, not index 1.
        Dim waited = Stopwatch.StartNew()
        Do While Main.LstAdapters.Items(0).Text = "gone" AndAlso waited.Elapsed.TotalSeconds < 10
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Assert.Equal({adapter}, From row As ListViewItem In Main.LstAdapters.SelectedItems Select row.Text)
    End Sub

    <Fact>
    Sub ChangeIPOpensTheDialogForTheSelectedAdapterOnly()
        Main.Show()
        ' The fresh form has no row selected yet, so this click reaches the error branch.
        Main.buttonChangeIP.PerformClick()
        Assert.Equal(Color.Red, Main.lblError.ForeColor)
        Assert.StartsWith("You must select an Adapter", Main.lblError.Text)
        Dim dialog = OpenChooseIP()
        Dim row = Main.LstAdapters.Items(0)
        Assert.True(dialog.Visible)
        ' Maps list columns to dialog labels: 1 description, 2 IP, 5 mask, 4 gateway, 6 DNS, 7
        ' WINS, 3 MAC.
        Assert.Equal({row.Text, row.SubItems(1).Text, row.SubItems(2).Text, row.SubItems(5).Text, row.SubItems(4).Text, row.SubItems(6).Text, row.SubItems(7).Text, row.SubItems(3).Text},
                     {dialog.lblName.Text, dialog.lblDescription.Text, dialog.lblIP.Text, dialog.lblMask.Text, dialog.lblGateway.Text, dialog.lblDNS.Text, dialog.lblWINS.Text, dialog.lblMAC.Text})
    End Sub

    <Fact>
    Sub OffersDhcpAFileAndTheAddressesNotInTheList()
        Main.Show()
        Main.LstAdapters.Items(0).SubItems(8).Text = "(DHCP)"
        Main.LstAdapters.Items.Add(New ListViewItem({"other", "", "10.0.0.5"}))
        Dim dialog = OpenChooseIP()
        Dim offered = dialog.cmbIP.Items.Cast(Of String)
        Assert.Equal({"DHCP", "From File..", "10.0.0.3", "10.0.0.4", "10.0.0.6"}, offered.Take(5))
        Assert.Equal({"10.0.0.255", "DHCP"}, {offered.Last, dialog.cmbIP.Text})
        Assert.False(dialog.buttonSave.Enabled)
    End Sub

    <Fact>
    Sub SwitchesTheAdapterToDhcp()
        SetIP("DHCP")
        Assert.Equal({"address=dhcp", "dns=dhcp", "wins="}, KeptSettings())
    End Sub

    <Fact>
    Sub GivesTheAdapterAFixedAddress()
        ' Only the address is typed; the mask and gateway in the kept line are not part of the
        ' entry.
        SetIP("10.0.0.77")
        Assert.Equal({"address=static 10.0.0.77 255.0.0.0 10.0.0.1 1", "dns=", "wins="}, KeptSettings())
    End Sub

    <Fact>
    Sub RunsNothingForATypedAddressWithCmdMetacharacters()
        ' The "&" makes the entry fail as an address, so a message box appears, nothing is written
        ' under Temp and the button stays usable.
        Assert.Equal({"Invalid IP"}, SetIP("10.0.0.7&netsh"))
        Assert.Empty(Directory.GetFileSystemEntries(Temp))
        Assert.True(My.MyProject.Forms.ChooseIP.buttonSetIP.Enabled)
    End Sub

    <Fact>
    Sub SavesTheCurrentSettingsToAnIpFile()
        Dim dialog = OpenChooseIP()
        Dim saved = Path.Combine(Temp, "saved.ip")
        Assert.Equal({"Configuration Saved"}, Answering(saved, Sub() dialog.buttonSave.PerformClick()))
        Assert.Equal({dialog.lblIP.Text, dialog.lblMask.Text, dialog.lblGateway.Text, dialog.lblDNS.Text, dialog.lblWINS.Text}, File.ReadAllLines(saved))
    End Sub

    <Fact>
    Sub RestoresTheSettingsOfAnIpFile()
        Dim saved = Path.Combine(Temp, "saved.ip")
        File.WriteAllLines(saved, {"10.0.0.9", "255.255.255.0", "10.0.0.1", "10.0.0.53;;10.0.0.54", "10.0.0.60"})
        SetIP("From File..", saved)
        Assert.Equal({"address=static 10.0.0.9 255.255.255.0 10.0.0.1 1", "dns=10.0.0.53 10.0.0.54", "wins=10.0.0.60"}, KeptSettings())
        Assert.Equal(Color.Green, Main.lblError.ForeColor)
        Assert.Equal("Operation Successful", Main.lblError.Text)
    End Sub

    <Fact>
    Sub KeepsTheSettingsOnCancelOrFromAFileWithAnUnsafeValue()
        Dim saved = Path.Combine(Temp, "saved.ip")
        File.WriteAllLines(saved, {"10.0.0.9", "255.255.255.0", "10.0.0.1", "10.0.0.53", "10.0.0.60"})
        SetIP("From File..", saved)
        ' Cancelling the file dialog shows no message box and leaves the settings of the first
        ' restore in place.
        Assert.Empty(SetIP("From File..", Nothing))
        ' The "|" in the mask line makes the whole file rejected, so the kept settings below still
        ' match the first restore.
        File.WriteAllLines(saved, {"10.0.0.9", "255.255.255.0|netsh", "10.0.0.1", "", ""})
        Dim dialog = My.MyProject.Forms.ChooseIP
        Assert.Equal({"Invalid File"}, Answering(saved, Sub() dialog.buttonSetIP.PerformClick()))
        Assert.Equal({"address=static 10.0.0.9 255.255.255.0 10.0.0.1 1", "dns=10.0.0.53", "wins=10.0.0.60"}, KeptSettings())
    End Sub

    <Fact>
    Sub ReportsAnErrorAndHandsBackToTheMainWindow()
        SetIP("10.0.0.300")
        Assert.Equal(Color.Red, Main.lblError.ForeColor)
        ' The command's error output, ending in a line feed, is shown in red, and the main window
        ' comes back enabled with its timer running.
        Assert.Equal("Error: ""10.0.0.300"" is not a valid IPv4 address." & vbLf, Main.lblError.Text)
        Assert.True(Main.Enabled AndAlso Main.Timer1.Enabled)
    End Sub

    <Fact>
    Sub ResetsTheNetwork()
        SetIP("DHCP")
        ' After a reset the kept settings folder is emptied and a blue message names the first
        ' adapter and asks for a restart.
        Main.buttonReset.PerformClick()
        Assert.Equal(Color.Blue, Main.lblError.ForeColor)
        Assert.StartsWith("Reset the IPv4 settings of " & Main.LstAdapters.Items(0).Text, Main.lblError.Text)
        Assert.EndsWith("Restart the computer to complete this reset." & vbLf, Main.lblError.Text)
        Assert.Empty(Directory.GetFiles(Path.Combine(Temp, "netsh")))
    End Sub
End Class
