''' <summary>
''' Checks the port list window with a WMI answer and without one. Only OK entries whose names end
''' in "(COMn)" get a description. The rest of the port files, here COM9, follow by name alone.
''' </summary>
Public Class PortListTests

    <Fact>
    Public Sub ListComsNamesWmiPortsThenTheRestByName()
        Using Cables As New NullModem("COM3", "COM9")
            File.WriteAllLines(Path.Combine(Cables.Folder, "Win32_PnPEntity.txt"), {
                "Name" & vbTab & "Status",
                "USB Serial Port (COM3)" & vbTab & "OK",
                "Modem (COM12)" & vbTab & "OK",
                "Serial Adapter (FTDI) (COM5)" & vbTab & "OK",
                "Bluetooth Link (COM4)" & vbTab & "Error",
                "Keyboard" & vbTab & "OK"})
            Dim Form = ShowMain()
            Form.ButtonGetCom.PerformClick()
            Dim Ports = Application.OpenForms.OfType(Of Form_Ports).Single()
            Assert.True(Ports.Visible)
            ' COM4 is left out for its Error status and Keyboard for having no port; COM12 sorts
            ' before COM3 as text.
            Assert.Equal({"COM12     Modem", "COM3     USB Serial Port", "COM5     Serial Adapter (FTDI)", "COM9"}, Ports.ListBox1.Items.Cast(Of String))

            ' Where WMI can't answer, the ports are listed by name alone.
            File.Delete(Path.Combine(Cables.Folder, "Win32_PnPEntity.txt"))
            Form.ButtonGetCom.PerformClick()
            Assert.Equal({"COM3", "COM9"}, Ports.ListBox1.Items.Cast(Of String).OrderBy(Function(Name) Name))
            Ports.Close()
            Form.Close()
        End Using
    End Sub
End Class
