''' <summary>
''' Lets the user pick how the PPH instrument is reached (serial port, GPIB address or LAN IP
''' address), then builds the matching PPH object and connects it. The three radio button handlers
''' switch the address input between the cobAddress combo box and the TextBoxIP text box, and fill
''' the combo box as needed. On OK, MDIForm's three timers are stopped, any existing link is
''' disconnected, and a new PPHCOM, PPHGPIB or PPHLAN is created from the chosen address. If Connect
''' succeeds, Able enables MDIForm's controls and ReadPPH loads the instrument's present settings
''' into them. The shared variables PPH, TimeOutMs, PPHGPIBDescript, PPHLANIPAddress and IsSendOK
''' carry the result to the rest of the program.
''' </summary>
Public Class ConnectForm
    Private Sub ConnectForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = MDIForm
        ' Checking usbRB raises usbRB_CheckedChanged if it was not already checked, so the form
        ' opens in USB mode with the port list filled.
        usbRB.Checked = True
    End Sub

    Private Sub usbRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles usbRB.CheckedChanged
        Me.LabelAddress.Text = "USB Portname:"
        Me.cobAddress.Visible = True
        Me.TextBoxIP.Visible = False
        Me.cobAddress.Text = "COM1"
        RefreshCOM()
    End Sub
    Sub RefreshCOM()
        Dim str As String
        Dim str_array() As String
        str_array = System.IO.Ports.SerialPort.GetPortNames()
        cobAddress.Items.Clear()
        For Each str In str_array
            cobAddress.Items.Add(str)
        Next
            ' "COM1" is shown even when GetPortNames returned no such port.
            Me.cobAddress.Text = "COM1"
            ' The blank entry and "Refresh" go after the real ports. Picking "Refresh" rebuilds
            ' the list through cobAddress_SelectedIndexChanged.
            cobAddress.Items.Add("")
            cobAddress.Items.Add("Refresh")
    End Sub
    Private Sub TextBoxIP_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxIP.TextChanged

    End Sub
    Private Sub cobAddress_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobAddress.SelectedIndexChanged
        If Me.cobAddress.Text = "Refresh" Then
            RefreshCOM()
        End If
    End Sub
    Private Sub gpibRB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gpibRB.CheckedChanged
        Me.cobAddress.Items.Clear()
        Me.LabelAddress.Text = "GPIB Address :"
        Me.cobAddress.Visible = True
        Me.TextBoxIP.Visible = False
        ' GPIB addresses 1 to 30 are offered, with 16 preselected.
        For i As Integer = 1 To 30
            Me.cobAddress.Items.Add(i)
        Next
        cobAddress.Text = "16"
    End Sub
    Private Sub lanRB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lanRB.CheckedChanged
        Me.LabelAddress.Text = "LAN Address :"
        Me.cobAddress.Visible = False
        Me.TextBoxIP.Visible = True
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Try
            ' The timers are not re-enabled here, whether or not the connection succeeds.
            MDIForm.Timer1.Enabled = False
            MDIForm.Timer2.Enabled = False
            MDIForm.Timer3.Enabled = False
            TimeOutMs = 3000
            ' The link in use is closed before PPH is replaced, so its port or socket is let go;
            ' as on closing the window, a link that fails to close does not stop the new one.
            If PPH IsNot Nothing Then
                Try
                    PPH.disconnect()
                Catch ex As Exception
                End Try
            End If
            ' If no radio button is checked, PPH keeps its previous object. If PPH is Nothing, the
            ' calls that follow throw, and the Catch reports the exception.
            If Me.usbRB.Checked Then
                PPH = New PPHCOM
                PPH.PortName = cobAddress.Text
            ElseIf Me.gpibRB.Checked Then
                PPHGPIBDescript = Me.cobAddress.Text
                PPH = New PPHGPIB
                PPH.PortName = PPHGPIBDescript
            ElseIf Me.lanRB.Checked Then
                PPHLANIPAddress = Me.TextBoxIP.Text
                PPH = New PPHLAN
                PPH.PortName = PPHLANIPAddress
            End If
            PPH.disconnect()

            ' The connected state is set up before the dialog closes. The window title then shows
            ' the port name, for example "PPH-1530(COM3)".
            If PPH.Connect Then
                Able()
                ReadPPH()
                IsSendOK = True
                Me.Close()
                MDIForm.Text = "PPH-1530(" & PPH.PortName & ")"
                MDIForm.ToolStripStatusLabel.Text = "Connect Successful !"
            Else
                MsgBox("Connection Failed !", , "Connect")
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        
    End Sub
    Public Sub Able()
        With MDIForm
            .ButtonView.Enabled = True
            .ButtonStopprogram.Enabled = True
            .ButtonOutput.Enabled = True
            .NumVolt.Enabled = True
            .NumCurr.Enabled = True
            .cobRang.Enabled = True
            .cobType.Enabled = True
            .GroupBoxVandI.Enabled = True
            .SaveVANDIToolStripMenuItem.Enabled = True
        End With
    End Sub
    Public Sub ReadPPH()
        With MDIForm
            .ReadVoltage()
            .ReadCurrent()
            .ReadOUTP()
            .ReadCurrRang()
            .ReadCurrType()
            .ReadVI()

            'read ms 
            .LabelSourceDVM.ForeColor = Color.Gray
            ' These reads run after the source label has been grayed.
            .ReadNrc()
            .ReadNrv()
        End With
    End Sub
End Class
