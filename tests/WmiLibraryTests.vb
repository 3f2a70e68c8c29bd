' Exercises the WMI wrapper classes against a repository the test writes as XML. UseRepository
' saves fixed LogicalDisk class definitions plus the given elements to a temp file and points
' WMI_REPOSITORY at it. Disk builds one LogicalDisk instance element, and Values reads each item
' of a collection through a selector. Each test writes its repository first, acts through the
' wrappers (query, bind, write, invoke, create or delete), then checks the outcome through a fresh
' query or bind. xUnit makes a new instance for each test and calls Dispose afterwards, which
' clears the variable and removes the file.
Imports System.ComponentModel
Imports System.Management
Imports WMI.WMIClasses.Win32

' What the library does for its callers, through its own wrapper classes, over a repository that each test writes.
Public Class WmiLibraryTests
    Implements IDisposable

    ''' <summary>
    ''' GetTempFileName creates a uniquely named empty file for each instance, so no two tests share
    ''' a repository file.
    ''' </summary>
    Private ReadOnly repositoryFile As String = Path.GetTempFileName()

    Private Sub UseRepository(ByVal ParamArray instances As Xml.Linq.XElement())
        ' The base repository always holds Win32_LogicalDisk keyed by DeviceID, with its
        ' superclass chain and canned return values for Chkdsk (2) and ScheduleAutoChk (0).
        Dim repository = <repository>
                             <class name="Win32_LogicalDisk" superclass="CIM_LogicalDisk" keys="DeviceID">
                                 <method name="Chkdsk"><out name="ReturnValue" type="uint32">2</out></method>
                                 <method name="ScheduleAutoChk"><out name="ReturnValue" type="uint32">0</out></method>
                             </class>
                             <class name="CIM_LogicalDisk" superclass="CIM_StorageExtent"/>
                         </repository>
        ' Passed elements are added after the fixed classes; a class element passed here adds a
        ' class the fixed ones lack.
        repository.Add(instances)
        repository.Save(repositoryFile)
        ' Set only after Save, so the file is complete before any wrapper reads it. The variable
        ' is process-wide, so the last value set wins.
        Environment.SetEnvironmentVariable("WMI_REPOSITORY", repositoryFile)
    End Sub

    Private Shared Function Disk(ByVal deviceID As String, ByVal driveType As Integer, ByVal volumeName As String) As Xml.Linq.XElement
        ' Embedded expressions insert the values as text, so a drive type of 3 becomes "3".
        Return <instance class="Win32_LogicalDisk">
                   <property name="DeviceID" type="string"><%= deviceID %></property>
                   <property name="DriveType" type="uint32"><%= driveType %></property>
                   <property name="VolumeName" type="string"><%= volumeName %></property>
               </instance>
    End Function

    Private Shared Function Values(ByVal disks As LogicalDisk.LogicalDiskCollection, ByVal read As Func(Of LogicalDisk, String)) As String()
        Dim found As New List(Of String)
        ' Items are read in enumeration order, so the assertions check order as well as content.
        For Each item As LogicalDisk In disks
            found.Add(read(item))
        Next
        Return found.ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("WMI_REPOSITORY", Nothing)
        File.Delete(repositoryFile)
    End Sub

    <Fact>
    Public Sub EnumeratesInstancesWithAndWithoutCondition()
        UseRepository(Disk("C:", 3, "System"), Disk("D:", 5, "DVD"), Disk("E:", 3, "Backup"))

        ' No condition gives all three disks in written order; "DriveType = 3" drops D:, and the
        ' AND with <> also drops C:.
        Assert.Equal({"C:", "D:", "E:"}, Values(LogicalDisk.GetInstances(), Function(d) d.DeviceID))
        Assert.Equal({"C:", "E:"}, Values(LogicalDisk.GetInstances("DriveType = 3"), Function(d) d.DeviceID))
        Assert.Equal({"E:"}, Values(LogicalDisk.GetInstances("DriveType = 3 AND VolumeName <> 'System'"), Function(d) d.DeviceID))
    End Sub

    <Fact>
    Public Sub BindsByKeyAndReadsTypedPropertiesOrRaisesForNoMatch()
        Dim systemDisk As Xml.Linq.XElement = Disk("C:", 3, "System")
        ' Adds a uint64, a datetime in WMI's text form, and an array property whose value children
        ' keep their order.
        systemDisk.Add(<property name="Size" type="uint64">500107862016</property>,
                       <property name="InstallDate" type="datetime">20230915083012.000000+***</property>,
                       <property name="PowerManagementCapabilities" type="uint16" array="true"><value>1</value><value>3</value></property>)
        ' The C: disk is written second, so binding by key must search past the first instance.
        UseRepository(Disk("D:", 5, "DVD"), systemDisk)

        Dim found As New LogicalDisk("C:")
        ' Each read converts the stored text to the property's type: the uint64 to ULong, 3 to
        ' DriveTypeValues.Local_Disk, the datetime text to a DateTime, and the array of 1 and 3 to
        ' enum members in order.
        Assert.Equal(500107862016UL, found.Size)
        Assert.Equal(LogicalDisk.DriveTypeValues.Local_Disk, found.DriveType)
        Assert.Equal(New DateTime(2023, 9, 15, 8, 30, 12), found.InstallDate)
        Assert.Equal({LogicalDisk.PowerManagementCapabilitiesValues.Not_Supported, LogicalDisk.PowerManagementCapabilitiesValues.Enabled}, found.PowerManagementCapabilities)

        ' Binding to a key that is absent does not throw; the first property read does, with
        ' ManagementException.
        Dim missing As New LogicalDisk("Q:")
        Assert.Throws(Of ManagementException)(Function() missing.VolumeName)
    End Sub

    <Fact>
    Public Sub CommitsChangedPropertyOnlyOnCommitObjectWhenAutoCommitIsOff()
        UseRepository(Disk("C:", 3, "System"), Disk("E:", 3, "Backup"))
        Dim backup As New LogicalDisk("E:")
        ' With AutoCommit off, setters change only the local copy.
        backup.AutoCommit = False

        backup.VolumeName = "Archive"
        ' A fresh query still sees the old name, so nothing reached the repository yet.
        Assert.Equal({"Backup"}, Values(LogicalDisk.GetInstances("DeviceID = 'E:'"), Function(d) d.VolumeName))

        backup.CommitObject()
        ' After CommitObject the stored E: carries the new name and C: is unchanged.
        Assert.Equal({"System", "Archive"}, Values(LogicalDisk.GetInstances(), Function(d) d.VolumeName))
    End Sub

    <Fact>
    Public Sub CreatesCommitsAndDeletesAnInstance()
        UseRepository(Disk("C:", 3, "System"))
        ' CreateInstance gives an unsaved instance; its key is written through LateBoundObject
        ' before commit.
        Dim stick As LogicalDisk = LogicalDisk.CreateInstance()
        stick.AutoCommit = False
        stick.LateBoundObject("DeviceID") = "Z:"
        stick.VolumeName = "Stick"

        stick.CommitObject()
        ' Binding by the new key finds the committed instance.
        Assert.Equal("Stick", New LogicalDisk("Z:").VolumeName)

        stick.Delete()
        ' Delete removes the stored instance and leaves only C:.
        Assert.Equal({"C:"}, Values(LogicalDisk.GetInstances(), Function(d) d.DeviceID))
    End Sub

    <Fact>
    Public Sub InvokesInstanceAndStaticMethodsAnsweringTheirReturnValue()
        UseRepository(Disk("C:", 3, "System"))
        Dim systemDisk As New LogicalDisk("C:")

        ' Chkdsk answers the ReturnValue the repository lists (2); ScheduleAutoChk is called on
        ' the class and answers 0.
        Assert.Equal(2UI, systemDisk.Chkdsk(True, False, True, False, False, False))
        Assert.Equal(0UI, LogicalDisk.ScheduleAutoChk({"C:"}))
        ' Reset has no method element in the repository, so the call raises ManagementException.
        Assert.Throws(Of ManagementException)(Function() systemDisk.Reset())
    End Sub

    <Fact>
    Public Sub RefusesToWrapAnObjectOfAnotherClass()
        ' No class element is written for Win32_BaseBoard, only the instance itself.
        UseRepository(<instance class="Win32_BaseBoard"><property name="Tag" type="string">Base Board</property></instance>)
        Dim board As BaseBoard = Nothing
        For Each found As BaseBoard In BaseBoard.GetInstances()
            board = found
        Next

        ' The cast reaches a second constructor overload, and both refuse a non-LogicalDisk object
        ' with this exact message.
        Assert.Equal("Class name does not match.", Assert.Throws(Of ArgumentException)(Function() New LogicalDisk(board.LateBoundObject)).Message)
        Assert.Equal("Class name does not match.", Assert.Throws(Of ArgumentException)(Function() New LogicalDisk(CType(board.LateBoundObject, ManagementObject))).Message)
    End Sub

    <Fact>
    Public Sub WritesAnEnumValueAsItsNumberSoAFreshBindReadsItBack()
        ' The class has two keys, and the wrapper's constructor takes them in the same order.
        UseRepository(<class name="Win32_IP4RouteTable" keys="Destination,NextHop"/>,
                      <instance class="Win32_IP4RouteTable">
                          <property name="Destination" type="string">10.0.0.0</property>
                          <property name="NextHop" type="string">192.168.1.1</property>
                      </instance>)

        Dim route As New IP4RouteTable("10.0.0.0", "192.168.1.1")
        ' AutoCommit stays at its default, so the assignment is stored at once; the fresh bind
        ' reading the enum back shows it was stored as a number the reader maps back.
        route.Type = IP4RouteTable.TypeValues.direct

        Assert.Equal(IP4RouteTable.TypeValues.direct, New IP4RouteTable("10.0.0.0", "192.168.1.1").Type)
    End Sub

    <Fact>
    Public Sub AnswersAnEmbeddedSecurityDescriptorWithItsOwnerFromAMethod()
        ' The method's out parameters include an embedded Win32_SecurityDescriptor whose Owner is
        ' itself an embedded Win32_Trustee.
        UseRepository(<class name="Win32_LogicalFileSecuritySetting" keys="Path">
                          <method name="GetSecurityDescriptor">
                              <out name="ReturnValue" type="uint32">0</out>
                              <out name="Descriptor" type="object">
                                  <instance class="Win32_SecurityDescriptor">
                                      <property name="Owner" type="object">
                                          <instance class="Win32_Trustee"><property name="Name" type="string">alice</property></instance>
                                      </property>
                                  </instance>
                              </out>
                          </method>
                      </class>,
                      <instance class="Win32_LogicalFileSecuritySetting"><property name="Path" type="string">C:\report.txt</property></instance>)
        ' Filled ByRef by the call below.
        Dim descriptor As ManagementBaseObject = Nothing

        Assert.Equal(0UI, New LogicalFileSecuritySetting("C:\report.txt").GetSecurityDescriptor(descriptor))
        ' The descriptor is wrapped, and its embedded Owner is then wrapped again as a Trustee.
        Dim sd As New SecurityDescriptor(descriptor)
        Assert.Equal("alice", New Trustee(sd.Owner).Name)
    End Sub

    <Fact>
    Public Sub ReplacesAnEmbeddedObjectInAStoredInstanceWithoutKeys()
        ' Neither class declares keys: one descriptor with an embedded owner, and one stored
        ' trustee.
        UseRepository(<instance class="Win32_SecurityDescriptor">
                          <property name="ControlFlags" type="uint32">4</property>
                          <property name="Owner" type="object"><instance class="Win32_Trustee"><property name="Name" type="string">alice</property></instance></property>
                      </instance>,
                      <instance class="Win32_Trustee"><property name="Name" type="string">bob</property></instance>)
        ' Assert.Single also proves that the trustee embedded in the descriptor is not listed as
        ' an instance.
        Dim owner As Trustee = CType(Assert.Single(Trustee.GetInstances()), Trustee)

        ' The descriptor has no key, yet this write must reach the stored instance, as the fresh
        ' query below shows.
        CType(Assert.Single(SecurityDescriptor.GetInstances()), SecurityDescriptor).Owner = owner.LateBoundObject

        Dim stored As SecurityDescriptor = CType(Assert.Single(SecurityDescriptor.GetInstances()), SecurityDescriptor)
        Assert.Equal("bob", New Trustee(stored.Owner).Name)
    End Sub

    <Fact>
    Public Sub BindsAnAssociationByTheObjectPathsOfItsEnds()
        ' An association is keyed by the object paths of its two ends, with quotes doubled inside
        ' the VB strings.
        Dim account As String = "root\CimV2:Win32_UserAccount.Domain=""LAPTOP"",Name=""alice"""
        Dim sid As String = "root\CimV2:Win32_SID.SID=""S-1-5-21-7-1001"""
        UseRepository(<instance class="Win32_AccountSID">
                          <property name="Element" type="string"><%= account %></property>
                          <property name="Setting" type="string"><%= sid %></property>
                      </instance>)

        ' Setting answers a reference whose Path is the full path text that was stored.
        Assert.Equal(sid, New AccountSID(New ManagementPath(account), New ManagementPath(sid)).Setting.Path)
    End Sub

    <Fact>
    Public Sub CopiesTheInstancesIntoAnArrayFromAnIndex()
        UseRepository(<instance class="Win32_Battery"><property name="DeviceID" type="string">BAT0</property></instance>,
                      <instance class="Win32_Battery"><property name="DeviceID" type="string">BAT1</property></instance>)
        ' Three slots, 0 to 2.
        Dim copied(2) As Object

        ' Starting at index 1 leaves slot 0 Nothing, and the two batteries fill slots 1 and 2 in
        ' order.
        Battery.GetInstances().CopyTo(copied, 1)

        Assert.Null(copied(0))
        Assert.Equal({"BAT0", "BAT1"}, {CType(copied(1), Battery).DeviceID, CType(copied(2), Battery).DeviceID})
    End Sub

    <Fact>
    Public Sub ReadsProblemCode19AsTheRegistryAndAnAbsentCapabilityListAsNothing()
        UseRepository(<instance class="Win32_Battery">
                          <property name="DeviceID" type="string">BAT0</property>
                          <property name="ConfigManagerErrorCode" type="uint32">19</property>
                      </instance>)
        Dim found As Battery = CType(Assert.Single(Battery.GetInstances()), Battery)

        ' Error code 19 maps to this enum member.
        Assert.Equal(Battery.ConfigManagerErrorCodeValues.Your_registry_might_be_corrupted_, found.ConfigManagerErrorCode)
        ' An absent array property reads as Nothing, not as an empty array.
        Assert.Null(found.PowerManagementCapabilities)
    End Sub

    <Fact>
    Public Sub ValueTypeConverterShowsNothingForAPropertyWithNoValue()
        Dim systemDisk As Xml.Linq.XElement = Disk("C:", 3, "System")
        systemDisk.Add(<property name="Size" type="uint64">500107862016</property>)
        UseRepository(systemDisk)
        Dim found As New LogicalDisk("C:")

        ' BlockSize is missing from the instance, and the converter shows it as an empty string.
        Assert.Equal("", Shown(found, "BlockSize"))
        Assert.Equal("500107862016", Shown(found, "Size"))
    End Sub

    Private Shared Function Shown(ByVal component As Object, ByVal propertyName As String) As Object
        ' The indexer returns Nothing if the component has no property by that name.
        Dim descriptor As PropertyDescriptor = TypeDescriptor.GetProperties(component)(propertyName)
        ' The converter gets the component and descriptor through a context, as a property grid
        ' would pass them.
        Return descriptor.Converter.ConvertTo(New Context(component, descriptor), Nothing, descriptor.GetValue(component), GetType(String))
    End Function

    ' What a property grid hands a converter: the component and the property shown.
    Private Class Context
        Implements ITypeDescriptorContext

        Private ReadOnly component As Object
        Private ReadOnly descriptor As PropertyDescriptor

        Public Sub New(ByVal component As Object, ByVal descriptor As PropertyDescriptor)
            Me.component = component
            Me.descriptor = descriptor
        End Sub

        Public ReadOnly Property Instance() As Object Implements ITypeDescriptorContext.Instance
            Get
                Return component
            End Get
        End Property

        Public ReadOnly Property PropertyDescriptor() As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor
            Get
                Return descriptor
            End Get
        End Property

        ''' <summary>
        ''' The context offers no container and, through GetService, no services, so the converter
        ''' can use only the instance and the descriptor.
        ''' </summary>
        Public ReadOnly Property Container() As IContainer Implements ITypeDescriptorContext.Container
            Get
                Return Nothing
            End Get
        End Property

        Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
            ' Always allows the change; OnComponentChanged below does nothing.
            Return True
        End Function

        Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
        End Sub

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return Nothing
        End Function
    End Class

End Class
