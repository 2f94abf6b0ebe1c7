' Copies files from this PC to a connected Windows Mobile device through the OpenNETCF RAPI
' wrapper, and starts a program on that device. On load the form creates one RAPI object, hooks
' its connect, disconnect and copy-progress events, and starts a timer. The timer and both
' connection events call UpdateRemoteDeviceStatus, which connects when it can and turns the two
' action buttons on or off. The copy button checks its text boxes and sends one file or a
' directory tree through CopyLocalFileToRemoteDeviceWithProgress. That method stores the remote
' name and the file size in fields, and the progress handler reads those fields to draw its bar.
Option Explicit On

Imports OpenNETCF.Desktop.Communication
Imports System.IO

Public Class frmRemoteRun

    ''' <summary>
    ''' One RAPI session, created in the load handler and used by every other method here; the
    ''' status, copy and run code all assume it is not Nothing.
    ''' </summary>
    Private myrapi As RAPI
    ''' <summary>
    ''' These three fields are set just before each copy and read by UpdateRAPIFileTransferStatus.
    ''' The progress event passes only a byte count, so the handler needs these to know which file
    ''' is copying and how large it is.
    ''' </summary>
    Private m_sRemoteFileName As String = ""
    Private m_lTotalFileSize As Long = 0
    Private m_lCurrentFileSize As Long = 0

    ''' <summary>
    ''' Has the same signature as UpdateDeviceInformation, so that method can post itself back to
    ''' the form's thread with BeginInvoke.
    ''' </summary>
    Delegate Sub UpdateDeviceInformationDelegates()

    ''' <summary>
    ''' Called by the timer and by the RAPI connect and disconnect events. It tries to connect
    ''' whenever a device is present, then shows device details and enables the buttons only if the
    ''' connection succeeded; otherwise it shows the reason and disables them.
    ''' </summary>
    Private Sub UpdateRemoteDeviceStatus()
        If myrapi.DevicePresent Then
            ' Errors from Connect or from setting the buffer size are swallowed, so the Connected
            ' check below decides what happens next instead of an exception.
            Try
                If Not myrapi.Connected Then
                    myrapi.Connect()
                End If
                myrapi.FileCopyBufferSize = CType(262144, RAPI.EFileCopyBufferSize)
            Catch ex As Exception

            End Try

            If myrapi.Connected Then
                UpdateDeviceInformation()
                'enable the buttons
                btnCopyFiles.Enabled = True
                btnRunProcess.Enabled = True
            Else
                ' The retry here always ends with the buttons disabled, so a connection made by it
                ' only enables them on the next timer tick or connect event.
                lblDeviceInfo.Text = "Device Not Connected"
                Try
                    If Not myrapi.Connected Then
                        myrapi.Connect()
                    End If
                    myrapi.FileCopyBufferSize = CType(262144, RAPI.EFileCopyBufferSize)
                Catch ex As Exception

                End Try
                'disable the buttons
                btnCopyFiles.Enabled = False
                btnRunProcess.Enabled = False
            End If
        Else
            lblDeviceInfo.Text = "Device Not Present"
            'disable the buttons
            btnCopyFiles.Enabled = False
            btnRunProcess.Enabled = False
        End If
    End Sub

    Private Sub UpdateDeviceInformation()
        ' When called from a thread other than the form's, the call is queued to the form's thread
        ' and this one returns at once. The queued call then finds InvokeRequired false and runs
        ' the Else branch.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New UpdateDeviceInformationDelegates(AddressOf UpdateDeviceInformation))
        Else
            ' The screen size comes from GetDeviceCapabilities. The store and power details are
            ' filled into the two structures passed below, and all of them are joined into one
            ' multi-line label, with the raw values unformatted.
            Dim iscreenx As Integer = myrapi.GetDeviceCapabilities(DeviceCaps.HORZRES)
            Dim iscreeny As Integer = myrapi.GetDeviceCapabilities(DeviceCaps.VERTRES)
            Dim msg As String = ""
            Dim ds As STORE_INFORMATION
            Dim pwr As SYSTEM_POWER_STATUS_EX
            myrapi.GetDeviceStoreInformation(ds)
            myrapi.GetDeviceSystemPowerStatus(pwr)
            msg = msg & "Free Space: " & ds.dwFreeSize & vbCrLf
            msg = msg & "Total Space: " & ds.dwStoreSize & vbCrLf
            msg = msg & "Screen: " & iscreenx & "w x " & iscreeny & "h" & vbCrLf
            msg = msg & "Battery : " & pwr.BatteryLifePercent & "%" & vbCrLf
            msg = msg & "AC Status: " & pwr.ACLineStatus & vbCrLf
            lblDeviceInfo.Text = msg
        End If

    End Sub

    ''' <summary>
    ''' Connect and disconnect both run the same full refresh, so the status logic lives in one
    ''' method.
    ''' </summary>
    Private Sub RAPIConnect()
        'when device connects, update status
        UpdateRemoteDeviceStatus()
    End Sub

    Private Sub RAPIDisconnect()
        'when device disconnects, update status
        UpdateRemoteDeviceStatus()
    End Sub

    Private Sub frmRemoteRun_Load(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles MyBase.Load
        ' In these defaults the run target lies inside the default remote directory. A file named
        ' StartRemoteControl.exe in the local folder would therefore land at the run path after a
        ' directory copy.
        txtLocalDirectory.Text = AppDomain.CurrentDomain.BaseDirectory & "StartRemoteControl\"
        txtRemoteDirectory.Text = "\Temp\"
        txtRemoteFileToRun.Text = "\Temp\StartRemoteControl.exe"
        txtRemoteArgs.Text = "PPP_PEER"

        ' If RAPI cannot be created, the label explains why and the timer stays off, so status
        ' polling never touches the missing object.
        Try
            myrapi = New RAPI()

            ' specify methods to call on connect and disconnect
            AddHandler myrapi.RAPIConnected, AddressOf RAPIConnect
            AddHandler myrapi.RAPIDisconnected, AddressOf RAPIDisconnect
            AddHandler myrapi.RAPICopyFileProgress, AddressOf UpdateRAPIFileTransferStatus

            tmrUpdateStatus.Enabled = True
        Catch ex As Exception
            lblDeviceInfo.Text = "Could not Load RAPI.  Please make sure Windows Mobile Device Center or ActiveSync is installed on your computer." & vbCrLf & "Error: " & ex.Message
            tmrUpdateStatus.Enabled = False
        End Try

    End Sub

    Private Sub tmrUpdateStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdateStatus.Tick
        UpdateRemoteDeviceStatus()
    End Sub

    ''' <summary>
    ''' Returns True when CopyFileToDevice finishes without throwing; otherwise it returns False and
    ''' puts the message in sErr, which is left unchanged on success. The fields are reset before
    ''' the copy because the progress callbacks raised during CopyFileToDevice read them.
    ''' </summary>
    Private Function CopyLocalFileToRemoteDeviceWithProgress(ByVal sLocal As String, ByVal sRemote As String, ByVal bOverwrite As Boolean, ByRef sErr As String) As Boolean
        Dim bSuccess As Boolean = False

        Try
            ' FileInfo.Length throws if the local file is missing, which lands in the Catch before
            ' any copy starts.
            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(sLocal)
            m_sRemoteFileName = sRemote
            m_lTotalFileSize = fi.Length
            m_lCurrentFileSize = 0
            myrapi.CopyFileToDevice(sLocal, sRemote, bOverwrite)
            bSuccess = True
        Catch ex As Exception
            bSuccess = False
            sErr = "Error: " & ex.Message
        End Try

        CopyLocalFileToRemoteDeviceWithProgress = bSuccess
    End Function

    ''' <summary>
    ''' Runs once per progress event. It never receives the total, so it compares the reported count
    ''' with the size stored before the copy: an equal count means finished, and a smaller one shows
    ''' a percent and moving dots.
    ''' </summary>
    Private Sub UpdateRAPIFileTransferStatus(ByVal lCurrentFileSize As Long)
        'This method will be called with the status on how many bytes have been copied during the transfer
        'this is called when the file is completed with the file length as the current bytes copied
        'it is also called frequently when the file is still transferring
        Static iAnimate As Integer = 1
        If myrapi.DevicePresent = True AndAlso myrapi.Connected = True Then
            ' The percent comes from the field set before the copy started. For example, 1,000 of
            ' 3,000 bytes gives 33.33, which is stored as 33. That fits the progress bar's default
            ' range of 0 to 100. An empty file is done when its one call comes.
            Dim percentdone As Integer = If(m_lTotalFileSize = 0, 100, Math.Round(lCurrentFileSize / m_lTotalFileSize * 100))
            ProgressBar1.Value = percentdone
            If lCurrentFileSize = m_lTotalFileSize Then
                'done transferring - mark status
                lblInstallStatus.Text = "File Copied"
            Else
                iAnimate = iAnimate + 1
                If iAnimate > 5 Then
                    iAnimate = 1
                End If
                Dim sAnimationText As String = ""
                For i As Integer = 0 To iAnimate - 1
                    sAnimationText = sAnimationText & "."
                Next
                lblInstallStatus.Text = percentdone & "% File Copied [" & m_sRemoteFileName & "]" & sAnimationText
                ' Update forces an immediate repaint, since the click handler that started the
                ' copy has not returned yet.
                Me.Update()
            End If
        Else
            lblInstallStatus.Text = "Device No Longer Connected"
        End If

    End Sub

    ''' <summary>
    ''' Checks the connection, then starts the named remote program with the text of the arguments
    ''' box. The timer is stopped so that a status poll cannot reconnect or disable buttons during
    ''' the call. The Finally block restores the buttons and the timer, even on the early Exit Sub
    ''' when the file is missing.
    ''' </summary>
    Private Sub btnRunProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunProcess.Click
        If myrapi.DevicePresent = False Then
            MsgBox("Please make sure the mobile device is cradled properly.")
            Exit Sub
        End If
        If myrapi.Connected = False Then
            MsgBox("Please make sure the mobile device is cradled properly.")
            Exit Sub
        End If

        'validate and get inputs
        Dim sRemoteProcess As String = txtRemoteFileToRun.Text
        Dim sRemoteArgs As String = txtRemoteArgs.Text
        ' Only the program name is required; an empty argument string is passed on as it is.
        If String.IsNullOrEmpty(sRemoteProcess) Then
            MsgBox("Must Specify Remote Filename")
            Exit Sub
        End If

        'disable buttons during copy
        tmrUpdateStatus.Enabled = False
        btnCopyFiles.Enabled = False
        btnRunProcess.Enabled = False


        'run process
        Try
            ' Checking existence first gives a clear message instead of whatever CreateProcess
            ' would raise.
            If Not myrapi.DeviceFileExists(sRemoteProcess) Then
                lblInstallStatus.Text = "Error, file does not exist on device: " & sRemoteProcess
                Exit Sub
            End If

            myrapi.CreateProcess(sRemoteProcess, sRemoteArgs)

        Catch ex As Exception
            lblInstallStatus.Text = "Error during Run: " & ex.Message
        Finally
            btnRunProcess.Enabled = True
            btnCopyFiles.Enabled = True
            tmrUpdateStatus.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Either box may be filled in. When both are, the single file is copied first and then the
    ''' directory, and the status label shows the result of the last one.
    ''' </summary>
    Private Sub btnCopyFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyFiles.Click

        If myrapi.DevicePresent = False Then
            MsgBox("Please make sure the mobile device is cradled properly.")
            Exit Sub
        End If
        If myrapi.Connected = False Then
            MsgBox("Please make sure the mobile device is cradled properly.")
            Exit Sub
        End If
        Dim serr As String = ""

        'validate and get inputs
        Dim sLocalFile As String = txtLocalFile.Text
        Dim sLocalDirectory As String = txtLocalDirectory.Text
        Dim sRemoteDirectory As String = txtRemoteDirectory.Text
        If String.IsNullOrWhiteSpace(sLocalFile) AndAlso String.IsNullOrWhiteSpace(sLocalDirectory) Then
            MsgBox("Must Specify either Local File or Local Directory to Copy")
            Exit Sub
        End If
        If Not String.IsNullOrWhiteSpace(sLocalFile) Then
            If Not System.IO.File.Exists(sLocalFile) Then
                MsgBox("Single File Specified Doesn't Exist")
                Exit Sub
            End If
        End If
        If Not String.IsNullOrWhiteSpace(sLocalDirectory) Then
            If Not System.IO.Directory.Exists(sLocalDirectory) Then
                MsgBox("Local Directory Specified Doesn't Exist")
                Exit Sub
            End If
        End If
        If String.IsNullOrWhiteSpace(sRemoteDirectory) Then
            MsgBox("Remote Directory must be Specified")
            Exit Sub
        End If

        'disable buttons during copy
        tmrUpdateStatus.Enabled = False
        btnCopyFiles.Enabled = False
        btnRunProcess.Enabled = False
        Try

            'make sure directory exists - ignore errors (which could be file exists error)
            Try
                myrapi.CreateDeviceDirectory(sRemoteDirectory)
            Catch ex As Exception
            End Try

            'copy file
            If Not String.IsNullOrWhiteSpace(sLocalFile) Then
                Dim fi As System.IO.FileInfo = New System.IO.FileInfo(sLocalFile)
                ' This is plain concatenation, so the remote directory needs a trailing backslash:
                ' \Temp\ plus app.exe gives \Temp\app.exe, while \Temp would give \Tempapp.exe.
                Dim sRF As String = sRemoteDirectory & fi.Name
                If Not CopyLocalFileToRemoteDeviceWithProgress(fi.FullName, sRF, chkOverwrite.Checked, serr) Then
                    lblInstallStatus.Text = "Error: " & serr
                Else
                    lblInstallStatus.Text = "Success"
                End If
            End If

            'copy directory (along with all files and all subdirectories)
            If Not String.IsNullOrWhiteSpace(sLocalDirectory) Then
                If Not CopyLocalDirectoryToRemoteDevice(sLocalDirectory, sRemoteDirectory, chkOverwrite.Checked, chkSubDirectoriesCopy.Checked, serr) Then
                    lblInstallStatus.Text = "Error with directory: " & serr
                Else
                    lblInstallStatus.Text = "Success"
                End If
            End If

        Catch ex As Exception
            lblInstallStatus.Text = "Error during Copy: " & ex.Message
        Finally
            btnRunProcess.Enabled = True
            btnCopyFiles.Enabled = True
            tmrUpdateStatus.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Copies the files of one directory, then, if asked, recurses into each subdirectory with the
    ''' remote path extended by that subdirectory's name. It stops at the first failure and returns
    ''' False, so a deep failure's message carries one prefix per level.
    ''' </summary>
    Private Function CopyLocalDirectoryToRemoteDevice(ByVal sLocalDirectory As String,
                                                      ByVal sRemoteDirectory As String,
                                                      ByVal bOverwrite As Boolean,
                                                      ByVal bSubdirectoryCopy As Boolean,
                                                      ByRef serr As String) As Boolean
        Dim bSuccess As Boolean = False
        Try
            'make sure directory exists - ignore errors (which could be file exists error)
            Try
                myrapi.CreateDeviceDirectory(sRemoteDirectory)
            Catch ex As Exception
            End Try

            Dim dirbeg As DirectoryInfo = New DirectoryInfo(sLocalDirectory)
            For Each fileinfo As FileInfo In dirbeg.GetFiles
                ' TrimEnd followed by one added backslash makes the join work whether or not the
                ' remote path ends in a backslash: both \Temp\ and \Temp give \Temp\a.txt.
                If Not CopyLocalFileToRemoteDeviceWithProgress(fileinfo.FullName, sRemoteDirectory.TrimEnd("\"c) & "\" & fileinfo.Name, chkOverwrite.Checked, serr) Then
                    serr = "Error: " & serr
                    Return False
                End If
            Next

            If bSubdirectoryCopy Then
                For Each direc As DirectoryInfo In dirbeg.GetDirectories
                    Dim serr2 As String = ""
                    ' The child's message goes into serr2 so that this level can wrap it with its
                    ' own prefix.
                    If Not CopyLocalDirectoryToRemoteDevice(direc.FullName, sRemoteDirectory.TrimEnd("\"c) & "\" & direc.Name, bOverwrite, bSubdirectoryCopy, serr2) Then
                        serr = "Error with subdirectory copy:" & serr2
                        Return False
                    End If
                Next
            End If

            ' Success returns here, so bSuccess is only assigned on the Catch path, where it stays
            ' False.
            Return True
        Catch ex As Exception
            ' Exceptions from listing the local directory, or from the recursion, come here with
            ' their raw message and no prefix.
            serr = ex.Message
            bSuccess = False
        End Try

        CopyLocalDirectoryToRemoteDevice = bSuccess
    End Function

    ''' <summary>
    ''' This only fills the text box; nothing is copied until the copy button is pressed.
    ''' </summary>
    Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()

        If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocalFile.Text = fd.FileName
        End If
    End Sub

    Private Sub btnSelectDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDirectory.Click
        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog()
        If fbd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtLocalDirectory.Text = fbd.SelectedPath
        End If
    End Sub

End Class
