Imports Microsoft.Win32

Public Class frmRemoteRunTests
    Implements IDisposable

    Private ReadOnly m_sDevice As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_form As New frmRemoteRun()

    Public Sub New()
        Environment.SetEnvironmentVariable("RAPI_DEVICE_ROOT", m_sDevice)
        Directory.CreateDirectory(m_sDevice)
        m_form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_form.Close()
        If Directory.Exists(m_sDevice) Then Directory.Delete(m_sDevice, True)
    End Sub

    ' Lets the form's timer and events run until the condition holds or ten seconds pass.
    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Private Function Connected() As Boolean
        Return m_form.lblDeviceInfo.Text.StartsWith("Free Space")
    End Function

    ' Answers the dialog that the next click opens as a person would: types the file name into its
    ' focused box, or picks the top folder of its tree, then presses its accept button.
    Private Shared Sub AnswerNextDialog(ByVal sFileName As String)
        Dim answer As New Timer With {.Interval = 1000}
        AddHandler answer.Tick, Sub()
                                    answer.Stop()
                                    Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                    If sFileName IsNot Nothing Then dialog.ActiveControl.Text = sFileName
                                    For Each tree As TreeView In dialog.Controls.OfType(Of TreeView)()
                                        tree.SelectedNode = tree.Nodes(0)
                                    Next
                                    CType(dialog.AcceptButton, Button).PerformClick()
                                End Sub
        answer.Start()
    End Sub

    ' The programs running on the device, by their command lines.
    Private Function RunningOnDevice(ByVal sProgram As String) As Process()
        Return Process.GetProcesses().Where(
            Function(p)
                Try
                    Dim sCommandLine As String = File.ReadAllText("/proc/" & p.Id & "/cmdline")
                    Return sCommandLine.Contains(m_sDevice) AndAlso sCommandLine.Contains(sProgram)
                Catch ex As IOException
                    Return False
                End Try
            End Function).ToArray()
    End Function

    <Fact>
    Public Sub DeviceStatus_FollowsTheDeviceComingAndGoing()
        Assert.True(WaitFor(AddressOf Connected))
        Assert.True(m_form.btnCopyFiles.Enabled)
        Assert.True(m_form.btnRunProcess.Enabled)
        Assert.Matches("^Free Space: \d+\r\nTotal Space: \d+\r\nScreen: \d+w x \d+h\r\nBattery : \d+%\r\nAC Status: 1\r\n$", m_form.lblDeviceInfo.Text)

        Directory.Delete(m_sDevice)
        Assert.True(WaitFor(Function() m_form.lblDeviceInfo.Text = "Device Not Present"))
        Assert.False(m_form.btnCopyFiles.Enabled)
        Assert.False(m_form.btnRunProcess.Enabled)
    End Sub

    <Fact>
    Public Sub SelectButtons_PutTheChosenFileAndDirectoryInTheBoxes()
        Dim sFile As String = Path.Combine(m_sDevice, "a.txt")
        File.WriteAllText(sFile, "a")

        AnswerNextDialog(sFile)
        m_form.btnSelectFile.PerformClick()
        AnswerNextDialog(Nothing)
        m_form.btnSelectDirectory.PerformClick()

        Assert.Equal(sFile, m_form.txtLocalFile.Text)
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), m_form.txtLocalDirectory.Text)
    End Sub

    <Fact>
    Public Sub CopyFiles_CopiesTheFileAndTheDirectoryWithItsSubdirectories()
        Dim sLocal As String = m_sDevice & "-local"
        Directory.CreateDirectory(Path.Combine(sLocal, "sub"))
        File.WriteAllBytes(Path.Combine(sLocal, "big.bin"), New Byte(599999) {})
        File.WriteAllText(Path.Combine(sLocal, "sub", "b.txt"), "b")
        File.WriteAllBytes(Path.Combine(sLocal, "empty.txt"), New Byte() {})
        Dim statuses As New List(Of String)
        AddHandler m_form.lblInstallStatus.TextChanged, Sub() statuses.Add(m_form.lblInstallStatus.Text)
        m_form.txtLocalFile.Text = Path.Combine(sLocal, "big.bin")
        m_form.txtLocalDirectory.Text = sLocal
        m_form.txtRemoteDirectory.Text = "\Files\"
        m_form.chkSubDirectoriesCopy.Checked = True
        Assert.True(WaitFor(AddressOf Connected))

        m_form.btnCopyFiles.PerformClick()

        Assert.Equal(600000, New FileInfo(Path.Combine(m_sDevice, "Files", "big.bin")).Length)
        Assert.Equal("b", File.ReadAllText(Path.Combine(m_sDevice, "Files", "sub", "b.txt")))
        Assert.Equal(0, New FileInfo(Path.Combine(m_sDevice, "Files", "empty.txt")).Length)
        Assert.Contains(statuses, Function(status) status.StartsWith("44% File Copied [\Files\big.bin]."))
        Assert.Equal(100, m_form.ProgressBar1.Value)
        Assert.Equal("Success", m_form.lblInstallStatus.Text)
        Directory.Delete(sLocal, True)
    End Sub

    <Fact>
    Public Sub DefaultCopyThenRun_StartsStartRemoteControlOnTheDevice()
        ' The test host's base directory lacks the separator at its end that the program's has, so
        ' the StartRemoteControl folder beside the program is named here.
        m_form.txtLocalDirectory.Text = Path.Combine(Path.GetDirectoryName(GetType(frmRemoteRun).Assembly.Location), "StartRemoteControl")
        Assert.True(File.Exists(Path.Combine(m_form.txtLocalDirectory.Text, "StartRemoteControl.exe")))
        Assert.True(WaitFor(AddressOf Connected))
        m_form.btnRunProcess.PerformClick()
        Assert.Equal("Error, file does not exist on device: \Temp\StartRemoteControl.exe", m_form.lblInstallStatus.Text)

        m_form.btnCopyFiles.PerformClick()
        m_form.btnRunProcess.PerformClick()

        Assert.True(WaitFor(Function() RunningOnDevice("RemoteDisplay-WM.exe").Any() AndAlso Not RunningOnDevice("StartRemoteControl.exe").Any()))
        RunningOnDevice("RemoteDisplay-WM.exe").Single().Kill()
        Assert.Equal("PPP_PEER", Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\CERDISP", "HostName", Nothing))
    End Sub
End Class
