' Handles the main form's buttons and menu items: one handler builds a hardware and software
' report from WMI, DNS and the registry, and the others switch the visible buttons, open test
' forms, open the help file and start printing. The report is built in two strands at once. The
' importantInfo field gathers a short summary, while TextBox1 gathers the full detail section by
' section. At the end the summary is placed above the detail. ProgressBar1 advances between
' sections, and Application.DoEvents lets the form repaint while this long handler runs on the UI
' thread. hideButtons toggles between the large start buttons plus the test buttons and the single
' btnViewTests button; the large-button handlers call it before reusing the ordinary handlers.
Imports System.Management
Imports WMI
Imports System.Drawing.Printing
Imports System.Net

Partial Public Class frmSystemInformation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report synchronously, so the form stays busy until the registry scan ends. It
    ''' handles both the small button and the menu item. Only the two large buttons are hidden here;
    ''' the test buttons are hidden only when the run starts from btnGetInfoBig, which calls
    ''' hideButtons first.
    ''' </summary>
    Private Sub btnGetInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetInfo.Click, GetSystemInformationToolStripMenuItem.Click
        btnGetInfoBig.Visible = False
        btnRemoteAssBig.Visible = False
        ProgressBar1.Value = 1
        ' Lets the progress change and the hidden buttons repaint before the slow WMI queries
        ' begin.
        Application.DoEvents()
        TextBox1.Text = ""


        ' Plain assignment, not +=, so the summary from any earlier run is dropped before this run
        ' appends to it.
        importantInfo = "*********************System Info Report by ElsavexComputers.com*********************" + vbCrLf

        ' Takes the host name that DNS resolution of "localhost" returns and puts it in the
        ' summary only.
        importantInfo += "   Host Name: " + Dns.GetHostByName("localhost").HostName + vbCrLf

        Dim mgtClass As New ManagementClass("Win32_NetworkAdapterConfiguration")

        ' Only IP-enabled adapter configurations add a MAC line to the summary, so disabled or
        ' virtual entries without IP stay out of it.
        For Each mgtObject As ManagementObject In mgtClass.GetInstances
            If (mgtObject.Item("IPEnabled") = True) Then
                importantInfo += "   MAC address " & mgtObject.Item("MacAddress").ToString() & vbCrLf
            End If
        Next

        ' Guid.NewGuid yields a new random value on every call, so this line differs on each run
        ' and does not identify the machine.
        importantInfo += "   GUID: " + Guid.NewGuid.ToString() + vbCrLf

        Dim ipAddress As IPHostEntry
        ipAddress = Dns.GetHostByName(Dns.GetHostName)

        ' The detail text begins with this references block; the Network Adapters section follows
        ' it.
        TextBox1.Text += vbCrLf + "*********************Computer Help Refrences*********************" & vbCrLf
        TextBox1.Text += "   Elsavex Computers: http://www.ElsavexComputers.com (remote PC repair)" & vbCrLf
        TextBox1.Text += "                555.010.0199" & vbCrLf
        TextBox1.Text += vbCrLf
        TextBox1.Text += "   Study Software: http://www.CyneTia.com" & vbCrLf

        '**********************************************************
        'IP ADDRESS
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Network Adapters*********************" & vbCrLf
        ' Unlike the loop above, this query returns every adapter configuration, including those
        ' without IP.
        Dim query As ObjectQuery = New ObjectQuery("select * from Win32_NetworkAdapterConfiguration")

        ' The ManagementObjectSearcher class retrieves a collection of WMI
        ' objects based on the query. 
        Dim search As ManagementObjectSearcher = _
         New ManagementObjectSearcher(query)

        ' The "Get" method executes the query and returns the collection of 
        ' resulatant objects in a ManagementObjectCollection.
        Dim information As ManagementObjectCollection = search.Get

        Dim currentObject As ManagementObject
        For Each currentObject In information
            ' Adapters with no MACAddress or no IPAddress array throw at ToString or at the For
            ' Each. The empty Catch then skips the rest of that adapter, though any caption
            ' already written stays in the text.
            Try
                TextBox1.Text += "   " + currentObject("Caption").ToString() + vbCrLf
                TextBox1.Text += vbTab + currentObject("MACAddress").ToString() + vbCrLf

                Dim addresses As Array = currentObject("IPAddress")
                Dim address As String
                ' IPAddress is an array, so an adapter with several addresses adds a line to both
                ' the detail and the summary for each one.
                For Each address In addresses
                    TextBox1.Text += "IP Address: " & vbTab & address & vbCrLf
                    importantInfo += "   IP Address: " + address + vbCrLf
                Next
            Catch ex As Exception

            End Try
        Next

        importantInfo += vbCrLf

        Dim letter As String
        ' GetLogicalDrives returns root strings such as "C:\", and each one is passed in turn to
        ' lstDrives.
        For Each letter In System.IO.Directory.GetLogicalDrives

            lstDrives(letter)
        Next letter


        '**********************************************************
        'NETWORK ADDAPTERS
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************NETWORK 2*********************" & vbCrLf
        Dim NAobj As New WMI.WMIClasses.Win32.NetworkAdapter
        Dim networkAdapter As WMI.WMIClasses.Win32.NetworkAdapter
        ' GetInstances on each WMI wrapper class enumerates every instance. The same pattern
        ' repeats for the operating system, disks, memory, CD drives, board, BIOS, processors,
        ' video and PnP devices.
        For Each networkAdapter In WMI.WMIClasses.Win32.NetworkAdapter.GetInstances
            TextBox1.Text += "   " + networkAdapter.Name + vbCrLf
            TextBox1.Text += vbTab + "Manufacturer: " + networkAdapter.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + "Status: " + networkAdapter.Status + vbCrLf
            TextBox1.Text += vbTab + "PNPDeviceID: " + networkAdapter.PNPDeviceID + vbCrLf
            TextBox1.Text += vbTab + "Description: " + networkAdapter.Description + vbCrLf
            TextBox1.Text += vbTab + "Caption: " + networkAdapter.Caption + vbCrLf
            TextBox1.Text += vbTab + "AdapterType: " + networkAdapter.AdapterType + vbCrLf
            ' The PNPDeviceID is passed with the markers "DEV_" and "&SUBSYS_" to findString, and
            ' that result goes to findInfo to make the Info line. Video controllers and PnP
            ' entities below use the same call.
            TextBox1.Text += vbTab + "Info: " + findInfo(findString("DEV_", "&SUBSYS_", networkAdapter.PNPDeviceID)) + vbCrLf
        Next

        '**********************************************************
        'OPERATING SYSTEM
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Operating System*********************" & vbCrLf
        Dim OSobj As New WMI.WMIClasses.Win32.OperatingSystem
        Dim operatingSystem As WMI.WMIClasses.Win32.OperatingSystem
        For Each operatingSystem In WMI.WMIClasses.Win32.OperatingSystem.GetInstances
            TextBox1.Text += "   " + operatingSystem.Caption + vbCrLf
            ' Only the caption goes into the summary; the other OS fields go to the detail text
            ' alone.
            importantInfo += "   Operating System: " + operatingSystem.Caption + vbCrLf

            TextBox1.Text += vbTab + operatingSystem.Status + vbCrLf

            TextBox1.Text += vbTab + operatingSystem.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + operatingSystem.Name + vbCrLf
            TextBox1.Text += vbTab + operatingSystem.Description + vbCrLf
            TextBox1.Text += vbTab + operatingSystem.Caption + vbCrLf
            TextBox1.Text += vbTab + operatingSystem.SerialNumber + vbCrLf
            TextBox1.Text += vbTab + operatingSystem.Version + vbCrLf
            ' & is used for properties that are not strings, so VB turns them into text as it
            ' joins them.
            TextBox1.Text += vbTab & operatingSystem.InstallDate & vbCrLf
            TextBox1.Text += vbTab & operatingSystem.LastBootUpTime & vbCrLf

            TextBox1.Text += vbTab & operatingSystem.ProductType & vbCrLf
            TextBox1.Text += vbTab + operatingSystem.Version + vbCrLf

        Next

        '**********************************************************
        'Hard Drives
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Hard Drives*********************" & vbCrLf
        Dim HDobj As New WMI.WMIClasses.Win32.DiskDrive
        Dim DiskDrive As WMI.WMIClasses.Win32.DiskDrive
        For Each DiskDrive In WMI.WMIClasses.Win32.DiskDrive.GetInstances
            TextBox1.Text += "   " + DiskDrive.Caption + vbCrLf
            TextBox1.Text += vbTab + DiskDrive.Status + vbCrLf
            TextBox1.Text += vbTab + DiskDrive.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + DiskDrive.Model + vbCrLf
            TextBox1.Text += vbTab + DiskDrive.Name + vbCrLf
            ' Size is multiplied by 1.075 and divided by 1024 three times. For 500,000,000,000
            ' bytes that gives 537,500,000,000 / 1,073,741,824 ≈ 500.58, which Convert.ToInt32
            ' rounds to 501.
            TextBox1.Text += vbTab + "Hard Drive Size: " & Convert.ToInt32(Convert.ToDecimal(DiskDrive.Size) * 1.075 / 1024 / 1024 / 1024) & " gb" & vbCrLf
            ' The summary uses the same formula but Int truncates, so the example above shows 500
            ' here and 501 in the detail.
            importantInfo += "   Hard Drive Size: " & Int(Convert.ToDecimal(DiskDrive.Size) * 1.075 / 1024 / 1024 / 1024) & " gb" & vbCrLf

            TextBox1.Text += vbTab + DiskDrive.SystemName + vbCrLf

        Next

        '**********************************************************
        'RAM
        '**********************************************************
        TextBox1.Text += vbCrLf + "*********************Memory*********************" & vbCrLf
        Dim MemObj As New WMI.WMIClasses.Win32.MemoryDevice
        Dim memDevice As WMI.WMIClasses.Win32.MemoryDevice
        For Each memDevice In WMI.WMIClasses.Win32.MemoryDevice.GetInstances
            TextBox1.Text += "   " + memDevice.Caption + vbCrLf
            TextBox1.Text += vbTab + memDevice.Status + vbCrLf

            TextBox1.Text += vbTab + memDevice.Name + vbCrLf
            TextBox1.Text += vbTab + memDevice.SystemName + vbCrLf
            TextBox1.Text += vbTab + memDevice.PNPDeviceID + vbCrLf

            TextBox1.Text += vbTab + memDevice.Description + vbCrLf

            TextBox1.Text += vbTab + memDevice.Caption + vbCrLf
            TextBox1.Text += vbTab + memDevice.DeviceID + vbCrLf

            TextBox1.Text += vbTab + memDevice.BlockSize.ToString + vbCrLf
            TextBox1.Text += vbTab + memDevice.NumberOfBlocks.ToString + vbCrLf

            ' The address span, end + 1 − start, is integer-divided by 1024. For a start of 0 and
            ' an end of 2,097,151 the span is 2,097,152 and the result is 2048.
            TextBox1.Text += vbTab + "Ram Chip Size: " & Convert.ToInt64(memDevice.EndingAddress + 1 - memDevice.StartingAddress) \ 1024 & " mb" + vbCrLf
            importantInfo += "   Ram Chip Size: " & Convert.ToInt64(memDevice.EndingAddress + 1 - memDevice.StartingAddress) \ 1024 & " mb" + vbCrLf

        Next

        ' My.Computer.Info reports these two values in bytes, unformatted.
        TextBox1.Text += "Available Physical RAM: " & My.Computer.Info.AvailablePhysicalMemory & vbCrLf

        ' No line break here; the next header starts with vbCrLf, which ends this line.
        TextBox1.Text += "Available Virtual RAM: " & My.Computer.Info.AvailableVirtualMemory

        ProgressBar1.Value = 10
        Application.DoEvents()

        '**********************************************************
        'CD ROM
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Cd Roms*********************" & vbCrLf
        Dim cdObj As New WMI.WMIClasses.Win32.CDROMDrive
        Dim cdD As WMI.WMIClasses.Win32.CDROMDrive
        For Each cdD In WMI.WMIClasses.Win32.CDROMDrive.GetInstances

            TextBox1.Text += "   " + cdD.Caption + vbCrLf
            TextBox1.Text += vbTab + cdD.Status + vbCrLf

            TextBox1.Text += vbTab + cdD.VolumeName + vbCrLf
            TextBox1.Text += vbTab + cdD.VolumeSerialNumber + vbCrLf
            TextBox1.Text += vbTab + cdD.Id + vbCrLf

            ' Each CD drive's caption is added to the summary, so a machine with no drive has no
            ' CD line there.
            importantInfo += "   CD Rom: " + cdD.Caption + vbCrLf
        Next
        ProgressBar1.Value = 50
        Application.DoEvents()

        '**********************************************************
        'MOTHER BOARD
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Motherbaord*********************" & vbCrLf

        Dim bbObj As New WMI.WMIClasses.Win32.BaseBoard
        Dim bbD As WMI.WMIClasses.Win32.BaseBoard
        For Each bbD In WMI.WMIClasses.Win32.BaseBoard.GetInstances
            TextBox1.Text += "   " + bbD.Manufacturer + vbCrLf
            ' Product and Model are joined with no separator, so a board that reports both shows
            ' them run together.
            importantInfo += "   Motherboard: " + bbD.Manufacturer + " Model: " _
             + bbD.Product + bbD.Model + " SN: " + bbD.SerialNumber + vbCrLf
            TextBox1.Text += vbTab + bbD.Product + vbCrLf
            TextBox1.Text += vbTab + bbD.SerialNumber + vbCrLf
            TextBox1.Text += vbTab + bbD.Caption + vbCrLf
            TextBox1.Text += vbTab + bbD.Status + vbCrLf
            TextBox1.Text += vbTab + bbD.Model + vbCrLf
            TextBox1.Text += vbTab + bbD.Name + vbCrLf
            TextBox1.Text += vbTab + bbD.Description + vbCrLf
            TextBox1.Text += vbTab + bbD.Caption + vbCrLf
            TextBox1.Text += vbTab & bbD.HostingBoard & vbCrLf
            TextBox1.Text += vbTab + bbD.OtherIdentifyingInfo + vbCrLf
            TextBox1.Text += vbTab + bbD.PartNumber + vbCrLf

            TextBox1.Text += vbTab + bbD.RequirementsDescription + vbCrLf
            TextBox1.Text += vbTab + bbD.SKU + vbCrLf
            TextBox1.Text += vbTab + bbD.SlotLayout + vbCrLf
            TextBox1.Text += vbTab + bbD.SystemProperties.SERVER + vbCrLf
            TextBox1.Text += vbTab + bbD.Version + vbCrLf
            TextBox1.Text += vbTab & bbD.Weight & vbCrLf
        Next

        '**********************************************************
        'BIOS
        '**********************************************************
        TextBox1.Text += vbCrLf + "*********************BIOS*********************" & vbCrLf

        Dim biosobj As New WMI.WMIClasses.Win32.BIOS
        Dim BIOS1 As WMI.WMIClasses.Win32.BIOS
        For Each BIOS1 In WMI.WMIClasses.Win32.BIOS.GetInstances
            TextBox1.Text += "   " + BIOS1.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Caption + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Status + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Name + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Description + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Caption + vbCrLf
            TextBox1.Text += vbTab + BIOS1.IdentificationCode + vbCrLf
            TextBox1.Text += vbTab & BIOS1.PrimaryBIOS & vbCrLf
            TextBox1.Text += vbTab + BIOS1.SerialNumber + vbCrLf
            TextBox1.Text += vbTab + BIOS1.Version + vbCrLf
        Next

        '**********************************************************
        'PROCESSOR
        '**********************************************************
        TextBox1.Text += vbCrLf + "*********************Processor*********************" & vbCrLf

        Dim ProcessoreobjName As New WMI.WMIClasses.Win32.Processor
        Dim Processor1 As WMI.WMIClasses.Win32.Processor
        For Each Processor1 In WMI.WMIClasses.Win32.Processor.GetInstances
            TextBox1.Text += "   " + Processor1.Name + vbCrLf
            TextBox1.Text += vbTab + Processor1.Caption + vbCrLf
            TextBox1.Text += vbTab + Processor1.Status + vbCrLf
            TextBox1.Text += vbTab + Processor1.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + Processor1.SystemName + vbCrLf
            TextBox1.Text += vbTab + Processor1.PNPDeviceID + vbCrLf
            TextBox1.Text += vbTab + Processor1.Description + vbCrLf
            TextBox1.Text += vbTab + Processor1.Caption + vbCrLf

            TextBox1.Text += vbTab + Processor1.Version + vbCrLf
            TextBox1.Text += vbTab + Processor1.DeviceID + vbCrLf

            TextBox1.Text += vbTab + Processor1.CurrentVoltage.ToString + vbCrLf

            TextBox1.Text += vbTab + Processor1.ProcessorId + vbCrLf
            TextBox1.Text += vbTab & Processor1.ProcessorType & vbCrLf

            TextBox1.Text += vbTab + Processor1.UniqueId + vbCrLf
            TextBox1.Text += vbTab + Processor1.Version + vbCrLf

            ' ProcessorId is labelled SN in the summary; each processor instance adds its own
            ' line.
            importantInfo += "   Processor: " & Processor1.Name & " SN: " & Processor1.ProcessorId & vbCrLf

        Next

        '**********************************************************
        'VIDEO 
        '**********************************************************

        TextBox1.Text += vbCrLf + "*********************Video Cards*********************" & vbCrLf
        Dim VobjName As New WMI.WMIClasses.Win32.VideoController
        Dim V1 As WMI.WMIClasses.Win32.VideoController
        For Each V1 In WMI.WMIClasses.Win32.VideoController.GetInstances

            TextBox1.Text += "   " + V1.Caption + vbCrLf
            ' AdapterRAM is divided by 1024 twice as Decimal without rounding. 268,435,456 gives
            ' exactly 256, but sizes that are not whole megabytes show a fraction.
            importantInfo += "   Video card: " & V1.Caption & " Video RAM: " _
                            & (((Convert.ToDecimal(V1.AdapterRAM) / 1024)) / 1024) & " mb" + vbCrLf
            TextBox1.Text += vbTab + V1.Status + vbCrLf
            TextBox1.Text += vbTab + V1.Name + vbCrLf
            TextBox1.Text += vbTab + V1.SystemName + vbCrLf
            TextBox1.Text += vbTab + V1.PNPDeviceID + vbCrLf
            TextBox1.Text += vbTab + V1.Description + vbCrLf
            TextBox1.Text += vbTab + V1.Caption + vbCrLf
            TextBox1.Text += vbTab + V1.DeviceID + vbCrLf
            TextBox1.Text += vbTab + "Video RAM: " & ((Convert.ToDecimal(V1.AdapterRAM) / 1024)) / 1024 & " mb" + vbCrLf
            TextBox1.Text += vbTab + V1.VideoProcessor + vbCrLf
            TextBox1.Text += vbTab + V1.NumberOfColorPlanes.ToString + vbCrLf
            TextBox1.Text += vbTab & V1.VideoMemoryType & vbCrLf
            TextBox1.Text += vbTab + "Info: " + findInfo(findString("DEV_", "&SUBSYS_", V1.PNPDeviceID)) + vbCrLf


        Next

        ProgressBar1.Value = 75
        Application.DoEvents()
        '**********************************************************
        'Hardware Devices
        '**********************************************************
        TextBox1.Text += vbCrLf + "*********************Hardware Devices*********************" & vbCrLf

        Dim OBJH As New WMI.WMIClasses.Win32.PNPEntity
        ' Lists every Plug and Play entity, which usually makes this the longest section of the
        ' detail.
        For Each PNPEntity As WMI.WMIClasses.Win32.PNPEntity In WMI.WMIClasses.Win32.PNPEntity.GetInstances

            TextBox1.Text += "   " + PNPEntity.Name + vbCrLf

            TextBox1.Text += vbTab + "Manufacturer: " + PNPEntity.Manufacturer + vbCrLf
            TextBox1.Text += vbTab + "Status: " + PNPEntity.Status + vbCrLf
            TextBox1.Text += vbTab + "PNPDeviceID: " + PNPEntity.PNPDeviceID + vbCrLf
            TextBox1.Text += vbTab + "Description: " + PNPEntity.Description + vbCrLf
            TextBox1.Text += vbTab + "Caption: " + PNPEntity.Caption + vbCrLf
            TextBox1.Text += vbTab + "Info: " + findInfo(findString("DEV_", "&SUBSYS_", PNPEntity.PNPDeviceID)) + vbCrLf
        Next

        '**********************************************************
        'SOFTWARE 
        '**********************************************************
        TextBox1.Text += vbCrLf + "*********************Software*********************" & vbCrLf
        ProgressBar1.Value = 90
        ' Each subkey under this HKLM Uninstall key stands for an installed program, and its
        ' DisplayName is the name shown.
        Dim key As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        Dim root As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(key)
        Dim subkeys() = root.GetSubKeyNames
        Dim i As Integer

        For i = 0 To subkeys.Length - 1
            Dim subkey As Microsoft.Win32.RegistryKey
            subkey = root.OpenSubKey(subkeys(i))
            ' A missing DisplayName comes back as Nothing, which VB compares as equal to "", so
            ' such entries are skipped along with empty names.
            If subkey.GetValue("DisplayName") <> "" Then
                Me.TextBox1.Text &= subkey.GetValue("DisplayName") & vbCrLf
            End If
            ' Each subkey is closed inside the loop, and root is closed after it, so no handle
            ' stays open once the scan ends.
            subkey.Close()
        Next
        root.Close()

        ProgressBar1.Value = 100
        Application.DoEvents()

        ' Puts the summary above all the detail. A line holding three spaces separates the two
        ' parts.
        TextBox1.Text = importantInfo + "   " + vbCrLf + TextBox1.Text

        ' Resets the bar to empty to mark the end of the run.
        ProgressBar1.Value = 0
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' True hides the large start buttons and every test button and shows btnViewTests. False does
    ''' the reverse, so exactly one of the two groups is visible after each call.
    ''' </summary>
    Sub hideButtons(ByVal makeInvisiable As Boolean)
        btnGetInfoBig.Visible = Not makeInvisiable
        btnRemoteAssBig.Visible = Not makeInvisiable

        btnMonitorTest.Visible = Not makeInvisiable
        btnSoundTest.Visible = Not makeInvisiable
        btnInternetTest.Visible = Not makeInvisiable
        btnStressTest.Visible = Not makeInvisiable
        btnKeyboardTest.Visible = Not makeInvisiable
        btnVideoCardTest.Visible = Not makeInvisiable
        btnBatteryTest.Visible = Not makeInvisiable
        btnViewTests.Visible = makeInvisiable
    End Sub

    ''' <summary>
    ''' Hides the test buttons so the report text has the form to itself, then runs the same handler
    ''' the small button uses.
    ''' </summary>
    Private Sub btnGetInfoBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetInfoBig.Click
        hideButtons(True)

        btnGetInfo_Click(sender, e)


    End Sub

    ''' <summary>
    ''' Restores the button layout before handing off to the remote assistance handler.
    ''' </summary>
    Private Sub btnRemoteAssBig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoteAssBig.Click
        hideButtons(False)

        btnRemoteAssistance_Click(sender, e)
    End Sub

    Private Sub btnMonitorTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonitorTest.Click, LCDDeadPixelTestToolStripMenuItem.Click
        ' Uses the VB default form instance, so repeated clicks reuse one form while it stays
        ' open; Show does not block this form. The other test handlers below do the same.
        frmLCDtest.Show()
    End Sub

    Private Sub btnSoundTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoundTest.Click, SoundTestToolStripMenuItem.Click
        frmSoundTest.Show()
    End Sub

    Private Sub btnInternetTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInternetTest.Click, InternetCheckerToolStripMenuItem.Click
        frmInternetTest.Show()
    End Sub

    Private Sub btnStressTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStressTest.Click, NewComputerStressTestToolStripMenuItem.Click
        frmStressTest.Show()
    End Sub

    Private Sub btnKeyboardTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboardTest.Click, KeyboardTestToolStripMenuItem.Click
        frmKeyboardTest.Show()
    End Sub

    Private Sub btnVideoCardTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVideoCardTest.Click, VideoCardTestToolStripMenuItem.Click
        frmVideoCardTest.Show()
    End Sub

    Private Sub btnBatteryTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBatteryTest.Click, BatteryTestToolStripMenuItem.Click
        frmBattery.Show()
    End Sub

    Private Sub btnViewTests_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTests.Click
        ' hideButtons(False) on the next line also hides this button; clearing the text discards
        ' the report before the test buttons return.
        btnViewTests.Visible = False
        TextBox1.Text = ""
        hideButtons(False)
    End Sub

    Private Sub TestsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestsToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' SW_SHOWNORMAL asks for the help window in its normal size and position.
    ''' </summary>
    Private Sub ViewHelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.Click
        ' The help file must sit next to the executable. An empty verb runs the default action
        ' for .chm files.
        Call ShellExecute(Me.Handle.ToInt32, "", Application.StartupPath() + "\system-information.chm", "", "C:\", SW_SHOWNORMAL)
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        ' The font is recreated on every Print click, before the dialog opens.
        mainPrintFont = New Font("Arial", 8)
        ' Set margins 
        ' Margins are in hundredths of an inch, so 20 gives 0.2 inch on each side.
        PrintDocument1.DefaultPageSettings.Margins = New Margins(20, 20, 20, 20)

        ' Optional - set to landscape mode 
        PrintDocument1.DefaultPageSettings.Landscape = False

        ' Bind the PrintDialog1 to point 
        ' to the PrintDocument1 object.
        PrintDialog1.Document = PrintDocument1

        ' Printing starts only when the dialog returns OK; cancelling leaves the counters and
        ' document untouched.
        If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' printLineCount and position are zeroed on each confirmed print, so no state carries
            ' over from an earlier print run.
            printLineCount = 0
            ' Start the printing 
            position = 0
            ' Print raises the document's page events synchronously, using the settings and the
            ' printer chosen in the dialog.
            PrintDocument1.Print()
        End If
    End Sub
End Class
