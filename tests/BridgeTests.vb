''' <summary>
''' Runs the main form end to end over two null-modem pairs, with the planetarium's far end on COM3
''' and the mount's on COM9. A Start on a port with no cable is tried first. Then bytes are written
''' at each far end, and the form's timer is stepped one tick at a time to see which progress bar
''' lights. It then checks that an ACK is answered locally and that Stop closes everything.
''' </summary>
Public Class BridgeTests

    <Fact>
    Public Sub StartPassesBytesBothWaysAnswersAckAndLightsBars()
        Using Cables As New NullModem("COM3", "COM9"), Planetarium As New FarEnd("COM3"), Mount As New FarEnd("COM9")
            Dim Form = ShowMain()
            Dim Ticks As Integer
            ' Runs after the form's own Tick handler; stops the timer so the test takes each tick.
            AddHandler Form.Timer1.Tick, Sub()
                                             Ticks += 1
                                             Form.Timer1.Enabled = False
                                         End Sub
            ' Re-enables the timer and waits for the handler above to count one more tick, so
            ' exactly one form tick runs between assertions.
            Dim Tick = Sub()
                           Dim Before = Ticks
                           Form.Timer1.Enabled = True
                           WaitFor(Function() Ticks > Before)
                       End Sub
            ' Items start at COM1 on index 0, so index 2 is COM3, 6 is COM7 and 8 is COM9.
            Form.ComboBoxSC.SelectedIndex = 2
            ' No cable on COM7: the error is shown, and neither port is left open for the next Start.
            Form.ComboBoxAP.SelectedIndex = 6
            Dim Shown As Boolean
            ' The click only returns once the error box is closed; this timer ticks while the box
            ' pumps messages, finds it by its caption and closes it.
            Using Closer As New Timer With {.Interval = 100, .Enabled = True}
                AddHandler Closer.Tick, Sub()
                                            Dim Box = Application.OpenForms.OfType(Of Form).SingleOrDefault(Function(F) F.Text = "Serail port error")
                                            Shown = Shown OrElse Box IsNot Nothing
                                            Box?.Close()
                                        End Sub
                Form.ButtonStart.PerformClick()
            End Using
            Assert.True(Shown)
            Assert.Equal("Start", Form.ButtonStart.Text)
            Assert.False(Form.SerialPort1.IsOpen)
            Form.ComboBoxAP.SelectedIndex = 8
            Form.ButtonStart.PerformClick()
            Assert.Equal("Stop", Form.ButtonStart.Text)
            Assert.True(Form.ProgressBarSC.Visible AndAlso Form.ProgressBarAP.Visible)
            WaitFor(Function() Ticks = 1)

            Planetarium.Write("#:GR#")
            WaitFor(Function() Mount.Received = "#:GR#")
            Tick()
            ' Traffic from the planetarium side lights only the SC bar; the mount's reply on the
            ' next tick lights only AP.
            Assert.Equal(1, Form.ProgressBarSC.Value)
            Assert.Equal(0, Form.ProgressBarAP.Value)

            Mount.Write("12:34:56#")
            WaitFor(Function() Planetarium.Received = "12:34:56#")
            Tick()
            Assert.Equal(0, Form.ProgressBarSC.Value)
            Assert.Equal(1, Form.ProgressBarAP.Value)

            Planetarium.Write(Chr(6))
            ' The form answers the ACK itself with "A" on the planetarium side; the 200 ms pause
            ' gives forwarded bytes time to arrive, so an unchanged Mount.Received shows the ACK
            ' is not passed on.
            WaitFor(Function() Planetarium.Received = "12:34:56#A")
            Threading.Thread.Sleep(200)
            Assert.Equal("#:GR#", Mount.Received)

            Form.ButtonStart.PerformClick()
            Assert.Equal("Start", Form.ButtonStart.Text)
            Assert.False(Form.SerialPort1.IsOpen OrElse Form.SerialPort2.IsOpen)
            Assert.False(Form.ProgressBarSC.Visible OrElse Form.ProgressBarAP.Visible)
            Form.Close()
        End Using
    End Sub
End Class
