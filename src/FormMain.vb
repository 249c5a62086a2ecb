' Bridges two serial ports so a planetarium program on one port can talk to a telescope mount on
' the other. Bytes read from the program's port go to the mount's port and replies come back,
' except for a lone ACK byte, which is answered locally. Each data event bumps a counter. A timer
' compares the counters with their values at the last tick to light a per-side activity bar. A
' second button asks WMI for present serial devices and shows them, with any bare system port
' names, on Form_Ports.
Imports System.IO.Ports
Imports System.Management

Public Class FormMain

    Private Version As String = "V1.1"
    Private Vdate As String = "9-Dec-2011"
    Private CountSC1 As Integer
    Private CountSC2 As Integer
    Private CountAP1 As Integer
    Private CountAP2 As Integer
    ''' <summary>
    ''' Captured once when the form is built, so ports added later are not listed until restart.
    ''' </summary>
    Private Ports() As String = IO.Ports.SerialPort.GetPortNames()
    Private Port As String
    Private Data As String

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.NeedUpgrade Then
            My.Settings.Upgrade()
        End If
        LabelVersion.Text = Version & vbCrLf & Vdate

        ' Item index 0 is COM1, so the saved settings hold list indexes, not port numbers.
        For I As Integer = 1 To 255
            ComboBoxSC.Items.Add("COM" & I)
            ComboBoxAP.Items.Add("COM" & I)
        Next
        ComboBoxSC.SelectedIndex = My.Settings.SCcom
        ComboBoxAP.SelectedIndex = My.Settings.APcom

        CheckBoxTop.Checked = My.Settings.TopMost
        ProgressBarSC.Visible = False
        ProgressBarAP.Visible = False
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.SCcom = ComboBoxSC.SelectedIndex
        My.Settings.APcom = ComboBoxAP.SelectedIndex
        My.Settings.TopMost = CheckBoxTop.Checked
        ' Cleared so the Upgrade call at load runs only while the flag is still true.
        My.Settings.NeedUpgrade = False
    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Data = SerialPort1.ReadExisting
        ' SkyChart looking for Mount  The mount is an Astro-Physics Mount
        If Data = Chr(6) Then
            SerialPort1.Write("A")
        Else
            SerialPort2.Write(Data)
        End If
        CountSC1 += 1
    End Sub

    Private Sub SerialPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        SerialPort1.Write(SerialPort2.ReadExisting)
        CountAP2 += 1
    End Sub

    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        Try
            If (SerialPort1.IsOpen = False) Then
                ' Both port names come from the combo boxes, and all counters are zeroed before
                ' opening.
                SerialPort1.PortName = ComboBoxSC.Items(ComboBoxSC.SelectedIndex)
                SerialPort2.PortName = ComboBoxAP.Items(ComboBoxAP.SelectedIndex)
                CountSC1 = 0
                CountAP1 = 0
                CountSC2 = 0
                CountAP2 = 0
                SerialPort1.Open()
                SerialPort2.Open()
                ButtonStart.Text = "Stop"
                Timer1.Enabled = True
                ProgressBarSC.Visible = True
                ProgressBarAP.Visible = True
            Else
                SerialPort1.Close()
                SerialPort2.Close()
                ButtonStart.Text = "Start"
                Timer1.Enabled = False
                ProgressBarSC.Value = 0
                ProgressBarAP.Value = 0
                ProgressBarSC.Visible = False
                ProgressBarAP.Visible = False
            End If
        Catch ex As Exception
            ' If the second open failed, the first is closed so both ports end up closed together.
            If Not SerialPort2.IsOpen Then SerialPort1.Close()
            MsgBox(ex.Message, , "Serail port error")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' CountAP2 counts events since the last tick and is then reset to CountAP1, so any traffic
        ' in that interval sets the bar to 1.
        If CountAP1 <> CountAP2 Then
            ProgressBarAP.Value = 1
        Else
            ProgressBarAP.Value = 0
        End If
        CountAP2 = CountAP1

        If CountSC1 <> CountSC2 Then
            ProgressBarSC.Value = 1
        Else
            ProgressBarSC.Value = 0
        End If
        ' Snapshot for the next tick; the SC bar shows 1 only if data arrived since this one.
        CountSC2 = CountSC1

    End Sub

    Private Sub CheckBoxTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTop.CheckedChanged
        If CheckBoxTop.Checked Then
            TopMost = True
        Else
            TopMost = False
        End If
    End Sub

    Private Sub ButtonGetCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetCom.Click
        Form_Ports.ListBox1.Items.Clear()
        Dim I As Integer
        Dim L As Integer
        Dim H As Integer
        Dim List As New List(Of String)
        Try
            Dim s = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity")
            Dim c = s.Get()

            For Each mObject As ManagementObject In c
                Dim Name As String = mObject.GetPropertyValue("Name")
                I = InStr(Name, "(COM")
                If (mObject.GetPropertyValue("Status") <> "OK") Then I = 0

                If (I > 0) Then
                    L = InStr(I, Name, ")")
                    List.Add(Mid(Name, I + 1, L - I - 1) & "     " & Mid(Name, 1, I - 2))
                End If
            Next

            ' Plain string sort, so "COM10" lands before "COM2".
            List.Sort()
            For I = 0 To List.Count - 1
                Form_Ports.ListBox1.Items.Add(List(I))
            Next
        Catch
        End Try

        Dim found As Boolean = False
        For Each Port In Ports
            Dim Words() As String
            For L = 0 To List.Count - 1
                Words = Split(List(L))
                ' Drops a trailing non-digit character so the name matches the first word of a WMI
                ' entry.
                If Not Char.IsDigit(Microsoft.VisualBasic.Right(Port, 1)) Then
                    Port = Mid(Port, 1, Port.Length - 1)
                End If
                If Words(0) = Port Then
                    found = True
                End If
            Next
            ' System port names with no WMI match are still listed, without a description.
            If Not found Then
                Form_Ports.ListBox1.Items.Add(Port)
            Else
                found = False
            End If
        Next
        Form_Ports.Show()
    End Sub
End Class
