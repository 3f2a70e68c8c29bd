Imports System.Diagnostics
Imports System.Linq
Imports System.Net

Public Class MainWindowTests

    ''' <summary>
    ''' Each entry that WriteRegistryEntry writes is a subfolder of this path under the registry
    ''' root, with its values in a values.xml file.
    ''' </summary>
    Private Const UninstallKey As String = "LocalMachine/software/microsoft/windows/currentversion/uninstall"

    ' Mono reads MONO_REGISTRY_PATH once, when its registry is first touched in the process.
    Shared Sub New()
        ' A new GUID folder per test process keeps one run's entries apart from another's. Only
        ' the first two entries have a DisplayName; kb2467173 has only an UninstallString, and the
        ' report test expects just the two display names in its Software section.
        Dim registry As String = Path.Combine(Path.GetTempPath(), "mainwindow-tests-registry-" & Guid.NewGuid().ToString())
        WriteRegistryEntry(registry, "officesuite", "<value name='DisplayName' type='string'>Office Suite 4.1</value>")
        WriteRegistryEntry(registry, "mediaplayer", "<value name='DisplayName' type='string'>Media Player 3.0</value>")
        WriteRegistryEntry(registry, "kb2467173", "<value name='UninstallString' type='string'>msiexec /X</value>")
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", registry)
    End Sub

    ''' <summary>
    ''' CreateDirectory also makes any missing parent folders. The values are wrapped in a single
    ''' &lt;values&gt; element.
    ''' </summary>
    Private Shared Sub WriteRegistryEntry(ByVal registry As String, ByVal name As String, ByVal values As String)
        Dim folder As String = Path.Combine(registry, UninstallKey, name)
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "values.xml"), "<values>" & values & "</values>")
    End Sub

    ''' <summary>
    ''' The class name and the joined property strings go in unescaped inside single quotes, so a '
    ''' or &amp; in them breaks the XML; callers write &amp; as &amp;amp;, as the PNPDeviceID values
    ''' do.
    ''' </summary>
    Private Shared Function Instance(ByVal className As String, ByVal ParamArray properties() As String) As String
        Return "<instance class='" & className & "'>" & String.Join("", properties) & "</instance>"
    End Function

    ''' <summary>
    ''' The value becomes the element's raw text, so any markup in it must already be escaped. The
    ''' type is the CIM type name that the repository reads the value as.
    ''' </summary>
    Private Shared Function Prop(ByVal name As String, ByVal type As String, ByVal value As String) As String
        Return "<property name='" & name & "' type='" & type & "'>" & value & "</property>"
    End Function

    ' A machine with one adapter in use and one without IP, and one of each other device.
    Private Shared Function Machine(ByVal ParamArray more() As String) As String
        ' The adapter configuration with IPEnabled false has its own MAC address, which the report
        ' test expects to be missing from the summary. The disk Size of 500107862016 is expected
        ' as 500 gb in the summary and 501 gb in the detail. AdapterRAM 268435456 / 1048576 = 256,
        ' which is shown as 256 mb. The adapter's PNPDeviceID is the same as that of the
        ' Win32_PNPEntity the report test adds.
        Return "<repository>" &
            Instance("Win32_NetworkAdapterConfiguration", Prop("Index", "uint32", "1"),
                Prop("Caption", "string", "[00000001] Realtek PCIe GBE Family Controller"), Prop("IPEnabled", "boolean", "true"),
                Prop("MACAddress", "string", "00:1A:2B:3C:4D:5E"),
                "<property name='IPAddress' type='string' array='true'><value>192.168.1.5</value><value>fe80::1</value></property>") &
            Instance("Win32_NetworkAdapterConfiguration", Prop("Index", "uint32", "2"),
                Prop("Caption", "string", "[00000002] WAN Miniport"), Prop("IPEnabled", "boolean", "false"),
                Prop("MACAddress", "string", "50:50:54:50:30:30")) &
            Instance("Win32_NetworkAdapter", Prop("DeviceID", "string", "1"), Prop("Name", "string", "Realtek PCIe GBE Family Controller"),
                Prop("PNPDeviceID", "string", "PCI\VEN_10EC&amp;DEV_8168&amp;SUBSYS_84321043&amp;REV_06\4&amp;1")) &
            Instance("Win32_OperatingSystem", Prop("Caption", "string", "Microsoft Windows 7 Professional"),
                Prop("Name", "string", "Microsoft Windows 7 Professional|C:\Windows"), Prop("Version", "string", "6.1.7601"),
                Prop("InstallDate", "datetime", "20120315093000.000000+060"), Prop("ProductType", "uint32", "1")) &
            Instance("Win32_DiskDrive", Prop("DeviceID", "string", "\\.\PHYSICALDRIVE0"), Prop("Caption", "string", "ST500DM002"),
                Prop("Size", "uint64", "500107862016")) &
            Instance("Win32_MemoryDevice", Prop("DeviceID", "string", "Memory Device 0"), Prop("Caption", "string", "Memory Device"),
                Prop("StartingAddress", "uint64", "0"), Prop("EndingAddress", "uint64", "4194303"),
                Prop("BlockSize", "uint64", "1024"), Prop("NumberOfBlocks", "uint64", "4194304")) &
            Instance("Win32_CDROMDrive", Prop("DeviceID", "string", "IDE\CDROM"), Prop("Caption", "string", "HL-DT-ST DVDRAM GH24NS"), Prop("Id", "string", "D:")) &
            Instance("Win32_BaseBoard", Prop("Tag", "string", "Base Board"), Prop("Manufacturer", "string", "ASUSTeK Computer INC."),
                Prop("Product", "string", "P8H61-M LE"), Prop("SerialNumber", "string", "MT7012345678")) &
            Instance("Win32_BIOS", Prop("Manufacturer", "string", "American Megatrends Inc."), Prop("Version", "string", "ALASKA - 1072009")) &
            Instance("Win32_Processor", Prop("DeviceID", "string", "CPU0"), Prop("Name", "string", "Intel(R) Core(TM) i5-3470 CPU @ 3.20GHz"),
                Prop("ProcessorId", "string", "BFEBFBFF000306A9"), Prop("CurrentVoltage", "uint16", "12")) &
            Instance("Win32_VideoController", Prop("DeviceID", "string", "VideoController1"), Prop("Caption", "string", "Intel(R) HD Graphics 4600"),
                Prop("AdapterRAM", "uint32", "268435456"), Prop("PNPDeviceID", "string", "PCI\VEN_8086&amp;DEV_0416&amp;SUBSYS_84341043&amp;REV_06\3&amp;1")) &
            String.Join("", more) &
            "</repository>"
    End Function

    ' Runs a job with WMI_REPOSITORY pointing at a repository file of its own.
    Friend Shared Sub WithRepository(ByVal repository As String, ByVal job As Action)
        ' The repository is read again on every WMI call, so the file must stay in place for the
        ' whole job. The Finally block restores the previous variable value and deletes the file
        ' even when the job throws.
        Dim file As String = Path.Combine(Path.GetTempPath(), "wmi-tests-" & Guid.NewGuid().ToString() & ".xml")
        Dim previous As String = Environment.GetEnvironmentVariable("WMI_REPOSITORY")
        System.IO.File.WriteAllText(file, repository)
        Environment.SetEnvironmentVariable("WMI_REPOSITORY", file)
        Try
            job()
        Finally
            Environment.SetEnvironmentVariable("WMI_REPOSITORY", previous)
            System.IO.File.Delete(file)
        End Try
    End Sub

    ' Shows the main window on a repository file of its own, hands it to the test, then closes it.
    Private Shared Sub WithWindow(ByVal repository As String, ByVal test As Action(Of laptopTracker.frmSystemInformation))
        WithRepository(repository,
            Sub()
                ' Using disposes the form when the test returns, whether or not the test passed.
                Using frm As New laptopTracker.frmSystemInformation
                    frm.Show()
                    ' Processes pending window messages, so that work queued when the form
                    ' appeared has run before the test looks at it.
                    Application.DoEvents()
                    test(frm)
                End Using
            End Sub)
    End Sub

    Private Shared Function MenuItem(ByVal frm As Form, ByVal menu As String, ByVal item As String) As ToolStripItem
        ' The collections' name indexers give Nothing for an unknown name. Here an unknown menu
        ' name fails with a NullReferenceException, and an unknown item name returns Nothing.
        Return CType(frm.MainMenuStrip.Items(menu), ToolStripMenuItem).DropDownItems(item)
    End Function

    <Fact>
    Public Sub ReportHasTheSummaryOnTopThenEverySectionInOrder()
        WithWindow(Machine(
            Instance("Win32_PNPEntity", Prop("DeviceID", "string", "PCI\1"), Prop("Name", "string", "Ethernet Controller"),
                Prop("PNPDeviceID", "string", "PCI\VEN_10EC&amp;DEV_8168&amp;SUBSYS_84321043&amp;REV_06\4&amp;1"))),
            Sub(frm)
                ' PerformClick runs the click handler at once, so the report is complete when it
                ' is read on the next line.
                CType(frm.Controls("btnGetInfo"), Button).PerformClick()
                Dim report As String = frm.Controls("TextBox1").Text
                ' The summary is everything before this heading, with the spelling the report
                ' uses. If the heading is missing, IndexOf gives -1 and Substring throws.
                Dim summary As String = report.Substring(0, report.IndexOf("Computer Help Refrences"))

                Assert.StartsWith("*********************System Info Report by ElsavexComputers.com", report)
                ' The expected host name is looked up when the test runs rather than taken from
                ' the repository.
                Assert.Contains("   Host Name: " & Dns.GetHostByName("localhost").HostName & vbCrLf, summary)
                Assert.Contains("   MAC address 00:1A:2B:3C:4D:5E" & vbCrLf, summary)
                Assert.DoesNotContain("50:50:54:50:30:30", summary)
                ' Both values of the IPAddress array appear, each on its own line, in the order
                ' they are stored.
                Assert.Contains("   IP Address: 192.168.1.5" & vbCrLf & "   IP Address: fe80::1" & vbCrLf, summary)
                Assert.Contains("   Operating System: Microsoft Windows 7 Professional" & vbCrLf, summary)
                Assert.Contains("   Hard Drive Size: 500 gb" & vbCrLf, summary)
                ' NumberOfBlocks 4194304 × BlockSize 1024 = 4294967296 bytes, and addresses 0 to
                ' 4194303 span 4194304 units; the report is expected to show 4096 mb.
                Assert.Contains("   Ram Chip Size: 4096 mb" & vbCrLf, summary)
                Assert.Contains("   Processor: Intel(R) Core(TM) i5-3470 CPU @ 3.20GHz SN: BFEBFBFF000306A9" & vbCrLf, summary)
                Assert.Contains("   Video card: Intel(R) HD Graphics 4600 Video RAM: 256 mb" & vbCrLf, summary)

                Dim detail As String = report.Substring(summary.Length)
                Assert.Contains(vbTab & "Hard Drive Size: 501 gb" & vbCrLf, detail)
                ' These values come from the real machine, not the repository, so only digits are
                ' matched.
                Assert.Matches("Available Physical RAM: \d+\r\nAvailable Virtual RAM: \d+", detail)
                ' The list index matters below: 11 is *Hardware Devices* and 12 is *Software*.
                Dim sections() As String = {"*Network Adapters*", "   Drive: ", "*NETWORK 2*", "*Operating System*", "*Hard Drives*",
                    "*Memory*", "*Cd Roms*", "*Motherbaord*", "*BIOS*", "*Processor*", "*Video Cards*", "*Hardware Devices*", "*Software*"}
                Dim positions = sections.Select(Function(s) detail.IndexOf(s)).ToArray()
                Assert.DoesNotContain(-1, positions)
                ' IndexOf finds the first occurrence of each heading. The positions equal their
                ' own sorted copy only if each heading first appears after the one before it.
                Assert.Equal(positions.OrderBy(Function(p) p), positions)
                Assert.Contains("   Ethernet Controller" & vbCrLf, detail.Substring(positions(11)))
                Assert.Contains(vbTab & "Info: Realtek PCIe GBE Family Controller" & vbCrLf, detail.Substring(positions(11)))

                ' The software lines start after the line break that ends the Software heading
                ' line; the + 2 skips the vbCrLf. The trailing line break leaves one empty
                ' element. The lines are sorted so the check does not depend on the order in which
                ' the registry lists its subkeys.
                Dim software() As String = detail.Substring(detail.IndexOf(vbCrLf, positions(12)) + 2).Split({vbCrLf}, StringSplitOptions.None)
                Assert.Equal({"", "Media Player 3.0", "Office Suite 4.1"}, software.OrderBy(Function(s) s))
                Assert.Equal(0, CType(frm.Controls("ProgressBar1"), ProgressBar).Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub BigGetInfoHidesThePanelAndViewTestsBringsItBackWithTheReportCleared()
        WithWindow(Machine(),
            Sub(frm)
                ' The View Tests button starts hidden. The big Get Info button swaps it with the
                ' test buttons, and clicking View Tests reverses the swap and empties the report.
                Assert.False(frm.Controls("btnViewTests").Visible)
                CType(frm.Controls("btnGetInfoBig"), Button).PerformClick()
                Assert.Contains("Hardware Devices", frm.Controls("TextBox1").Text)
                Assert.False(frm.Controls("btnGetInfoBig").Visible)
                Assert.False(frm.Controls("btnMonitorTest").Visible)
                Assert.True(frm.Controls("btnViewTests").Visible)

                CType(frm.Controls("btnViewTests"), Button).PerformClick()
                Assert.Equal("", frm.Controls("TextBox1").Text)
                Assert.True(frm.Controls("btnGetInfoBig").Visible)
                Assert.True(frm.Controls("btnBatteryTest").Visible)
                Assert.False(frm.Controls("btnViewTests").Visible)
            End Sub)
    End Sub

    ' The type of each window that a click opens; the windows are closed again.
    Private Shared Function WindowsOpenedBy(ByVal click As Action) As String
        ' The forms open before the click are noted so that only forms opened by the click are
        ' counted. DoEvents lets a shown form register first. Closing the new forms gives the next
        ' click a clean start. A click that opens no window gives "", and one that opens two gives
        ' a comma-joined pair, so either fails the equality check.
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        click()
        Application.DoEvents()
        Dim opened As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) Not before.Contains(f)).ToArray()
        For Each f As Form In opened
            f.Close()
        Next
        Return String.Join(",", opened.Select(Function(f) f.GetType().Name))
    End Function

    <Fact>
    Public Sub EachTestsMenuItemOpensTheWindowOfItsButton()
        ' Each row holds a button name, the name of its item under the Tests menu, and the type
        ' name of the window both should open.
        Dim pairs(,) As String = {{"btnMonitorTest", "LCDDeadPixelTestToolStripMenuItem", "frmLCDtest"},
            {"btnSoundTest", "SoundTestToolStripMenuItem", "frmSoundTest"},
            {"btnInternetTest", "InternetCheckerToolStripMenuItem", "frmInternetTest"},
            {"btnStressTest", "NewComputerStressTestToolStripMenuItem", "frmStressTest"},
            {"btnKeyboardTest", "KeyboardTestToolStripMenuItem", "frmKeyboardTest"},
            {"btnVideoCardTest", "VideoCardTestToolStripMenuItem", "frmVideoCardTest"},
            {"btnBatteryTest", "BatteryTestToolStripMenuItem", "frmBattery"}}
        WithWindow(Machine(),
            Sub(frm)
                For i As Integer = 0 To pairs.GetUpperBound(0)
                    Dim button As Button = CType(frm.Controls(pairs(i, 0)), Button)
                    Dim item As ToolStripItem = MenuItem(frm, "TestsToolStripMenuItem", pairs(i, 1))
                    Assert.Equal(pairs(i, 2), WindowsOpenedBy(AddressOf button.PerformClick))
                    Assert.Equal(pairs(i, 2), WindowsOpenedBy(AddressOf item.PerformClick))
                Next
                ' This last Tests item opens no window; it fills the report in the main window
                ' instead.
                MenuItem(frm, "TestsToolStripMenuItem", "GetSystemInformationToolStripMenuItem").PerformClick()
                Assert.Contains("Hardware Devices", frm.Controls("TextBox1").Text)
            End Sub)
    End Sub

    Private Shared Function Run(ByVal program As String, ByVal arguments As String) As String
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            ' Reading all output before WaitForExit keeps a full output pipe from blocking the
            ' child process, which would make the wait hang.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub PrintsALongReportOverSeveralPagesEachLineOnce()
        Dim devices As New List(Of String)
        ' The two-digit names run from "Device 01" to "Device 60"; the check at the end counts
        ' exact, trimmed line matches of each name.
        For i As Integer = 1 To 60
            devices.Add(Instance("Win32_PNPEntity", Prop("DeviceID", "string", "ROOT\" & i), Prop("Name", "string", "Device " & i.ToString("00"))))
        Next
        Dim pdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        ' Files written before this moment are skipped during the search. The one-second margin
        ' keeps a PDF whose time stamp falls just before the click.
        Dim started As DateTime = DateTime.Now.AddSeconds(-1)
        ' Digits only: the PDF's font joins letter pairs such as "ff" into one glyph.
        Dim reportMark As String = "Report " & DateTime.Now.Ticks.ToString()
        ' The mark is unique to this run, so the search can tell this test's PDF from older ones
        ' in the same folder.
        devices.Add(Instance("Win32_PNPEntity", Prop("DeviceID", "string", "ROOT\MARK"), Prop("Name", "string", reportMark)))
        WithWindow(Machine(devices.ToArray()),
            Sub(frm)
                CType(frm.Controls("btnGetInfo"), Button).PerformClick()
                ' The print dialog is modal: a timer answers it with its OK button.
                Using answer As New Timer With {.Interval = 500}
                    AddHandler answer.Tick,
                        Sub()
                            For Each f As Form In Application.OpenForms
                                ' The dialog is recognised as any other open form that has an
                                ' AcceptButton. The timer is stopped first so it does not click
                                ' twice.
                                If f IsNot frm AndAlso f.AcceptButton IsNot Nothing Then
                                    answer.Stop()
                                    f.AcceptButton.PerformClick()
                                    Exit For
                                End If
                            Next
                        End Sub
                    answer.Start()
                    MenuItem(frm, "FileToolStripMenuItem", "PrintToolStripMenuItem").PerformClick()
                End Using
            End Sub)

        ' The PDF that holds this report, once the printer has written it whole.
        Dim pdf As String = Nothing
        Dim text() As String = {}
        ' The search polls up to 120 times at 500 ms, about a minute. Each newer PDF is converted
        ' to text on standard output ("-"), split into trimmed lines and accepted if one line
        ' equals the mark; a file still being written is tried again on the next round.
        For wait As Integer = 1 To 120
            If Directory.Exists(pdfFolder) Then
                For Each candidate As String In Directory.GetFiles(pdfFolder, "*.pdf").Where(Function(f) File.GetLastWriteTime(f) >= started)
                    Dim lines() As String = Run("pdftotext", """" & candidate & """ -").Split({vbLf}, StringSplitOptions.None).Select(Function(l) l.Trim()).ToArray()
                    If lines.Contains(reportMark) Then pdf = candidate : text = lines
                Next
            End If
            If pdf IsNot Nothing Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotNull(pdf)
        ' First throws if pdfinfo prints no "Pages:" line. Substring(6) skips the six characters
        ' of "Pages:".
        Dim pages As String = Run("pdfinfo", """" & pdf & """").Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith("Pages:"))
        Assert.True(CInt(pages.Substring(6).Trim()) > 1, pages)
        For i As Integer = 1 To 60
            Dim name As String = "Device " & i.ToString("00")
            ' Exactly one line per name shows that no device line was lost or repeated across the
            ' page breaks.
            Assert.Equal(1, text.Count(Function(l) l = name))
        Next
        ' This line is reached only when every assertion has passed, so a failing run leaves its
        ' PDF in the folder.
        File.Delete(pdf)
    End Sub

    <Fact>
    Public Sub InfoIsEmptyForACodeNotInTheTableAndForADeviceWithoutPnpDeviceId()
        ' The form is created but never shown, and findString and findInfo are called directly.
        ' For the sample ID, findString returns the text between "DEV_" and "&SUBSYS_", "ABCD".
        ' Both Nothing and an ID without "DEV_" give "", and findInfo gives "" both for a code not
        ' in its table and for "".
        Using frm As New laptopTracker.frmSystemInformation
            Assert.Equal("ABCD", frm.findString("DEV_", "&SUBSYS_", "PCI\VEN_1234&DEV_ABCD&SUBSYS_00000000&REV_01"))
            Assert.Equal("", frm.findInfo("ABCD"))
            Assert.Equal("", frm.findString("DEV_", "&SUBSYS_", Nothing))
            Assert.Equal("", frm.findInfo(""))
            Assert.Equal("", frm.findString("DEV_", "&SUBSYS_", "ACPI\FIXEDBUTTON\2&DABA3FF&0"))
        End Using
    End Sub

End Class
