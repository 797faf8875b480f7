' Lists every up, non-loopback IPv4 address on adapters whose name lacks "wireless" as one
' ListView row, and Timer1 rebuilds the list while keeping the selected adapter. Double-clicking a
' row, or the change-IP button, copies that row's columns into the ChooseIP labels, shows that
' form and stops the timer. The reset button runs netsh interface ip reset, shows the resulting
' log from the temp folder, then deletes it. The loader and the double-click handler share fixed
' column positions within each row.
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation

Public Class frmMain

    ''' <summary>
    ''' Set to the connection name of the row last sent to ChooseIP.
    ''' </summary>
    Public AdapterName As String

    Friend Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Non-administrators get a warning and a disabled list, but the rows are still filled in.
        If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) = False Then
            lblAdminWarning.Visible = True
            LstAdapters.Enabled = False
        End If

        If Environment.OSVersion.Version.Major < 6 Then
            buttonReset.Enabled = False
            buttonReset.Text = "Win 7 only"
        End If

        ' Clear drops columns as well as rows, so the columns are re-added here; Timer1_Tick calls
        ' this method again, and without Clear it would duplicate them.
        LstAdapters.Clear()

        LstAdapters.Columns.Add("Connection Name", 160)
        LstAdapters.Columns.Add("Description", 260)
        LstAdapters.Columns.Add("IP Address", 101)
        LstAdapters.Columns.Add("MAC Address", 100)

        LstAdapters.FullRowSelect = True

        For Each NIC As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If NIC.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then
                For Each Information As System.Net.NetworkInformation.UnicastIPAddressInformation In NIC.GetIPProperties.UnicastAddresses
                    If Information.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork And Information.Address.ToString <> "127.0.0.1" And NIC.Name.ToLower.Contains("wireless") = False Then

                        ' Slot order is 0 name, 1 description, 2 IP, 3 MAC, 4 gateway, 5 mask, 6
                        ' DNS, 7 WINS, 8 type; the double-click handler reads by these indexes, so
                        ' both must change together.
                        Dim items(9) As String
                        items(0) = NIC.Name
                        items(1) = NIC.Description
                        items(2) = Information.Address.ToString
                        items(3) = NIC.GetPhysicalAddress.ToString

                        ' With several gateways, only the last one listed is kept.
                        For Each Gate As GatewayIPAddressInformation In NIC.GetIPProperties.GatewayAddresses
                            items(4) = Gate.Address.ToString
                        Next

                        If Information.IPv4Mask Is Nothing = False Then
                            items(5) = Information.IPv4Mask.ToString
                        End If

                        For Each DnsAddress As IPAddress In NIC.GetIPProperties.DnsAddresses
                            items(6) &= DnsAddress.ToString & ";"
                        Next
                        If Len(items(6)) > 0 AndAlso Strings.Right(items(6), 1) = ";" Then

                            items(6) = items(6).Remove(items(6).Length - 1)

                        End If

                        For Each Wins As IPAddress In NIC.GetIPProperties.WinsServersAddresses
                            items(7) &= Wins.ToString & ";"
                        Next
                        If Len(items(7)) > 0 AndAlso Strings.Right(items(7), 1) = ";" Then

                            items(7) = items(7).Remove(items(7).Length - 1)

                        End If

                        If NIC.GetIPProperties.DhcpServerAddresses.Count > 0 Then
                            If NIC.GetIPProperties.DhcpServerAddresses.Item(0).ToString <> "255.255.255.255" Then
                                items(8) = "(DHCP)"
                            Else
                                items(8) = "(STATIC)"
                            End If
                        End If
                        LstAdapters.Items.Add(New ListViewItem(items))
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub LstAdapters_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles LstAdapters.MouseDoubleClick


        ' With several rows selected, each overwrites the labels in turn, so the last one's values
        ' remain; with none, nothing is shown.
        For i As Integer = 0 To LstAdapters.SelectedItems.Count - 1

            AdapterName = LstAdapters.SelectedItems(i).SubItems(0).Text
            ChooseIP.lblName.Text = LstAdapters.SelectedItems(i).SubItems(0).Text
            ChooseIP.lblDescription.Text = LstAdapters.SelectedItems(i).SubItems(1).Text
            ChooseIP.lblIP.Text = LstAdapters.SelectedItems(i).SubItems(2).Text
            ChooseIP.lblMask.Text = LstAdapters.SelectedItems(i).SubItems(5).Text
            ChooseIP.lblGateway.Text = LstAdapters.SelectedItems(i).SubItems(4).Text
            ChooseIP.lblMAC.Text = LstAdapters.SelectedItems(i).SubItems(3).Text
            ChooseIP.lblDNS.Text = LstAdapters.SelectedItems(i).SubItems(6).Text
            ChooseIP.lblWINS.Text = LstAdapters.SelectedItems(i).SubItems(7).Text
            ChooseIP.lblType.Text = LstAdapters.SelectedItems(i).SubItems(8).Text
            ChooseIP.Show()
            ' Stops the periodic rebuild while ChooseIP is open.
            Timer1.Enabled = False

        Next
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Stays Nothing when no row is selected.
        Dim Selected As String = Nothing
        For i As Integer = 0 To LstAdapters.SelectedItems.Count - 1
            Selected = LstAdapters.SelectedItems(i).SubItems(0).Text


        Next
        ' Rebuilds the whole list every tick (5000 ms). The selection is restored by connection
        ' name (column 0), so it stays on the same adapter when the rows above it change.
        frmMain_Load(Nothing, Nothing)
        For Each Item As ListViewItem In LstAdapters.Items
            If Item.SubItems(0).Text = Selected Then
                Item.Selected = True
                Exit For
            End If
        Next
    End Sub

    Private Sub buttonReset_Click(sender As Object, e As EventArgs) Handles buttonReset.Click

        ' Waits for the hidden command to finish, so the log exists before it is read below; the
        ' command output is appended to the same file netsh logs to.
        Shell("cmd /c netsh interface ip reset " & Environ("temp") & "\reset.log >> " & Environ("temp") & "\reset.log", vbHide, True)

        Dim fileread As String
        If My.Computer.FileSystem.FileExists(Environ("temp") & "\reset.log") Then
            Dim sr As New StreamReader(Environ("temp") & "\reset.log", System.Text.Encoding.UTF8)
            fileread = sr.ReadToEnd
            sr.Close()
            ' Deleting the log means the next reset shows only its own output.
            My.Computer.FileSystem.DeleteFile(Environ("temp") & "\reset.log")

            lblError.ForeColor = Drawing.Color.Blue
            lblError.Text = fileread
        End If

    End Sub

    Private Sub buttonChangeIP_Click(sender As Object, e As EventArgs) Handles buttonChangeIP.Click

        If LstAdapters.SelectedItems.Count = 0 Then

            lblError.ForeColor = Drawing.Color.Red
            lblError.Text = "You must select an Adapter before you can change the IP address"

        Else
            ' Reuses the double-click handler, which ignores its arguments, so passing Nothing is
            ' enough.
            LstAdapters_MouseDoubleClick(Nothing, Nothing)

        End If
    End Sub
End Class
