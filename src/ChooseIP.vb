''' <summary>
''' Lets the user pick a new IPv4 setup for the adapter chosen on frmMain and applies it by running
''' netsh through a hidden cmd shell, or saves the shown settings to a .ip file. Load disables
''' frmMain, and the Disposed handler enables it again along with its Timer1. Applying a choice
''' sends netsh output to ip.log in the temp folder, then reads it back. It then reloads frmMain
''' through its Load handler, shows the outcome on frmMain.lblError and disposes this form. The save
''' button writes five lines (address, mask, gateway, DNS list, WINS list), and the "From File.."
''' branch reads them back in that order.
''' </summary>
Public Class ChooseIP

    Private Sub ChooseIP_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ' Undoes the disabling done in ChooseIP_Load, so frmMain is usable again once this form is
        ' gone.
        frmMain.Enabled = True
        frmMain.Timer1.Enabled = True

    End Sub

    Private Sub ChooseIP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblType.Top = lblIP.Top
        ' Places the DHCP/STATIC tag one pixel to the right of the address label, on the same
        ' line.
        lblType.Left = lblIP.Right + 1

        ' Saving is offered only for a static setup; any other tag text leaves the button as the
        ' designer set it.
        If lblType.Text = "(DHCP)" Then
            buttonSave.Enabled = False
        End If

        If lblType.Text = "(STATIC)" Then
            buttonSave.Enabled = True
        End If

        frmMain.Enabled = False

        cmbIP.Items.Add("DHCP")
        cmbIP.Items.Add("From File..")

        For a = 3 To 255

            Dim used As Boolean = False

            For b = 0 To frmMain.LstAdapters.Items.Count - 1

                If frmMain.LstAdapters.Items(b).SubItems(2).Text = "10.0.0." & a Then

                    used = True

                End If

            Next

            If used = False Then

                cmbIP.Items.Add("10.0.0." & a)

            End If

        Next

        ' Preselects "DHCP", which is always item 0.
        cmbIP.Text = cmbIP.Items(0).ToString

    End Sub

    Private Function IsSafeArgument(ByVal value As Object) As Boolean

        If value Is Nothing Then Return True

        Return value.ToString.IndexOfAny(("""&|<>^%()!" & vbCr & vbLf).ToCharArray) < 0

    End Function

    Private Sub buttonSetIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonSetIP.Click

        ' Each early Exit Sub below restores the button and cursor first. Shell is called with
        ' Wait set to True, so the netsh commands run one after another.
        Me.buttonSetIP.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Select Case cmbIP.Text

            Case "DHCP"

                ' The single > starts a new log for this run, and later commands append to it with
                ' >>.
                Shell("cmd /c netsh interface ip set address """ & frmMain.AdapterName & """ dhcp > """ & Environ("temp") & "\ip.log""", vbHide, True)

                ' Version 6 and above get validate=no on DNS commands; older versions run the
                ' command without it.
                Select Case System.Environment.OSVersion.Version.Major

                    Case Is >= 6

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ dhcp validate=no >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                    Case Else

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ dhcp >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                End Select

            Case "From File.."

                Dim dialog As New OpenFileDialog
                dialog.Filter = "IP configuration files (*.ip)|*.ip"

                If dialog.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                    Me.buttonSetIP.Enabled = True
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                Dim reader As New System.IO.StreamReader(dialog.FileName, System.Text.Encoding.UTF8)

                ' Only the first five of the nine lines read are used. ReadLine gives Nothing past
                ' the end of the file.
                Dim allData(9) As Object

                For r = 0 To 8

                    allData(r) = reader.ReadLine()

                Next

                reader.Close()

                Dim ipAddr = allData(0)
                Dim mask = allData(1)
                Dim gateway = allData(2)
                ' DNS and WINS lines hold semicolon-separated servers, so "a;b" yields two
                ' entries. An empty entry, such as one left by a trailing ";", is skipped by the
                ' Len checks below.
                Dim dnss() As String = allData(3).ToString.Split(";")
                Dim winss() As String = allData(4).ToString.Split(";")

                If Not (IsSafeArgument(ipAddr) AndAlso IsSafeArgument(mask) AndAlso IsSafeArgument(gateway)) Then
                    Me.buttonSetIP.Enabled = True
                    Me.Cursor = Cursors.Default
                    MsgBox("The selected file contains invalid settings.", MsgBoxStyle.Exclamation, "Invalid File")
                    Exit Sub
                End If

                Select Case System.Environment.OSVersion.Version.Major

                    Case Is >= 6

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ static none validate=no >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                    Case Else

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ static none >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                End Select

                Shell("cmd /c netsh interface ip set wins """ & frmMain.AdapterName & """ static none >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                ' Gateway metric is 1. The single > restarts the log, so the output of the two
                ' clearing commands above is not kept.
                Shell("cmd /c netsh interface ip set address """ & frmMain.AdapterName & """ static " & ipAddr & " " & mask & " " & gateway & " 1 > """ & Environ("temp") & "\ip.log""", vbHide, True)

                For d = LBound(dnss) To UBound(dnss)

                    Select Case System.Environment.OSVersion.Version.Major

                        Case Is >= 6

                            ' Servers are added in file order. An entry that fails IsSafeArgument
                            ' is skipped, while the rest of the file still applies.
                            If Len(dnss(d)) > 0 AndAlso IsSafeArgument(dnss(d)) Then

                                Shell("cmd /c netsh interface ip add dns """ & frmMain.AdapterName & """ " & dnss(d) & " validate=no >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                            End If

                        Case Else

                            If Len(dnss(d)) > 0 AndAlso IsSafeArgument(dnss(d)) Then

                                Shell("cmd /c netsh interface ip add dns """ & frmMain.AdapterName & """ " & dnss(d) & " >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                            End If

                    End Select

                Next

                For d = LBound(winss) To UBound(winss)

                    If Len(winss(d)) > 0 AndAlso IsSafeArgument(winss(d)) Then

                        Shell("cmd /c netsh interface ip add wins """ & frmMain.AdapterName & """ " & winss(d) & " >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                    End If

                Next

            Case Else

                If Not IsSafeArgument(cmbIP.Text) Then
                    Me.buttonSetIP.Enabled = True
                    Me.Cursor = Cursors.Default
                    MsgBox("The entered IP address is not valid.", MsgBoxStyle.Exclamation, "Invalid IP")
                    Exit Sub
                End If

                Shell("cmd /c netsh interface ip set address """ & frmMain.AdapterName & """ static " & cmbIP.Text & " 255.0.0.0 10.0.0.1 1 > """ & Environ("temp") & "\ip.log""", vbHide, True)

                Select Case System.Environment.OSVersion.Version.Major

                    Case Is >= 6

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ static none validate=no >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                    Case Else

                        Shell("cmd /c netsh interface ip set dns """ & frmMain.AdapterName & """ static none >> """ & Environ("temp") & "\ip.log""", vbHide, True)

                End Select

                Shell("cmd /c netsh interface ip set wins """ & frmMain.AdapterName & """ static none >> """ & Environ("temp") & "\ip.log""", vbHide, True)

        End Select

        ' All commands have finished at this point, because each Shell call waited.
        Dim logReader As New System.IO.StreamReader(Environ("temp") & "\ip.log", System.Text.Encoding.UTF8)

        Dim IPLogfile As String = logReader.ReadToEnd

        logReader.Close()

        ' Refreshes frmMain by running its Load handler again with no sender or event arguments.
        frmMain.frmMain_Load(Nothing, Nothing)

        ' Log text over 25 characters is shown in red as an error. Shorter text, such as an empty
        ' log of length 0, counts as success.
        If Len(IPLogfile) > 25 Then

            frmMain.lblError.ForeColor = Color.Red
            frmMain.lblError.Text = "Error: " & IPLogfile

        Else

            frmMain.lblError.ForeColor = Color.Green
            frmMain.lblError.Text = "Operation Successful"

        End If

        Me.buttonSetIP.Enabled = True
        Me.Cursor = Cursors.Default

        ' Disposing raises ChooseIP_Disposed, which hands control back to frmMain.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the five label texts one per line to the chosen file, replacing any existing content.
    ''' The default file name comes from lblName.
    ''' </summary>
    Private Sub buttonSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonSave.Click

        Dim dialog As New SaveFileDialog
        dialog.FileName = Me.lblName.Text & ".ip"
        dialog.Filter = "IP configuration files (*.ip)|*.ip"

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim writer As New System.IO.StreamWriter(dialog.FileName)

            writer.WriteLine(Me.lblIP.Text)
            writer.WriteLine(Me.lblMask.Text)
            writer.WriteLine(Me.lblGateway.Text)
            writer.WriteLine(Me.lblDNS.Text)
            writer.WriteLine(Me.lblWINS.Text)

            writer.Close()

            MsgBox("Current network settings have been saved to " & dialog.FileName & ". To restore these settings later, choose ""From File"" from the selection list.", MsgBoxStyle.Information, "Configuration Saved")

        End If

    End Sub

    Private Sub cmbIP_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIP.SelectedIndexChanged

    End Sub
End Class
