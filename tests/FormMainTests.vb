''' <summary>
''' Checks the main window's start-up state, its top-most box, and that choices saved on close come
''' back in the next window. Settings is the shared My.Settings default, so each test sets what it
''' relies on before showing the form.
''' </summary>
Public Class FormMainTests

    <Fact>
    Public Sub StartShowsVersionPortsAndSavedChoices()
        Settings.NeedUpgrade = False
        ' Saved indexes 2 and 8 open the boxes on COM3 and COM9, as items run from COM1 at index 0
        ' to COM255 at 254.
        Settings.SCcom = 2
        Settings.APcom = 8
        Dim Form = ShowMain()
        Assert.Contains("V1.1", Form.LabelVersion.Text)
        Assert.Contains("9-Dec-2011", Form.LabelVersion.Text)
        For Each Box In {Form.ComboBoxSC, Form.ComboBoxAP}
            Assert.Equal(255, Box.Items.Count)
            Assert.Equal("COM1", Box.Items(0))
            Assert.Equal("COM255", Box.Items(254))
        Next
        Assert.Equal("COM3", Form.ComboBoxSC.SelectedItem)
        Assert.Equal("COM9", Form.ComboBoxAP.SelectedItem)
        Assert.False(Form.ProgressBarSC.Visible)
        Assert.False(Form.ProgressBarAP.Visible)
        Form.Close()
    End Sub

    <Fact>
    Public Sub TopMostBoxKeepsWindowOnTop()
        Dim Form = ShowMain()
        Form.CheckBoxTop.Checked = True
        Assert.True(Form.TopMost)
        Form.CheckBoxTop.Checked = False
        Assert.False(Form.TopMost)
        Form.Close()
    End Sub

    <Fact>
    Public Sub ClosingRemembersChoicesForTheNextWindow()
        ' Closing must store the choices and clear this flag.
        Settings.NeedUpgrade = True
        Dim Form = ShowMain()
        Form.ComboBoxSC.SelectedIndex = 4
        Form.ComboBoxAP.SelectedIndex = 6
        ' Flipping the saved value makes the check meaningful whichever way earlier runs left it.
        Form.CheckBoxTop.Checked = Not Settings.TopMost
        Dim Top As Boolean = Form.CheckBoxTop.Checked
        Form.Close()
        Assert.Equal(4, Settings.SCcom)
        Assert.Equal(6, Settings.APcom)
        Assert.Equal(Top, Settings.TopMost)
        Assert.False(Settings.NeedUpgrade)

        ' Indexes 4 and 6 must come back as COM5 and COM7.
        Form = ShowMain()
        Assert.Equal("COM5", Form.ComboBoxSC.SelectedItem)
        Assert.Equal("COM7", Form.ComboBoxAP.SelectedItem)
        Assert.Equal(Top, Form.CheckBoxTop.Checked)
        Assert.Equal(Top, Form.TopMost)
        Form.Close()
    End Sub
End Class
