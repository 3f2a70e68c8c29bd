Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports Microsoft.Win32
Imports System.Reflection

''' <summary>
''' Typed wrapper over one Win32_OSRecoveryConfiguration instance in root\CimV2. The namespace and
''' class name are repeated as literals in several members, so all of them must be changed together.
''' Reads and writes go through curObj, and only a non-embedded object can be committed or deleted.
''' </summary>
Public Class OSRecoveryConfiguration
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_OSRecoveryConfiguration"
    
    ' Private member variable to hold the ManagementClass provides most of the functionality.
    Private PrivateLateBoundObject As ManagementObject
    
    ' Private variable to hold the autocommit behavior value.
    Private AutoCommitProp As Boolean
    
    ' Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As ManagementBaseObject
    
    'The embedded property which represent the embedded object.
    Private isEmbedded As Boolean
    
    ' Static ManagementScope property which is used by all the instances of 
    ' the class.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ' A class which provides the disjoint WMI namespace functionality available
    ' only on W2k and above operating systems. Win9x users should use this class with 
    ' caution and may not be able to access the system properties although he 
    ' may be able to access non-system properties.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' The default constructor.  Binds to the default namespace and class.
    Public Sub New()
        ' With no path, the class check is skipped and the object starts unbound. It cannot be
        ' read or written until Path is set.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal keyName As String)
        ' The key is turned into a full object path in root\CimV2 by ConstructPath. The scope
        ' passed to the chained constructor is Nothing, not StaticScope.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(OSRecoveryConfiguration.ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyName As String)
        Me.New(mgmtScope, New ManagementPath(OSRecoveryConfiguration.ConstructPath(keyName)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Only a supplied path is validated, and it must name this class or a class derived from
        ' it.
        If (Not (path) Is Nothing) Then
            ' The constructors run this check before curObj is assigned, so ManagementClassName
            ' falls back to CreatedClassName here. The path is therefore compared against
            ' "Win32_OSRecoveryConfiguration" itself, not against any previously bound object.
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New ArgumentException("Class name does not match.")
            End If
        End If
        ' The constructors never consult StaticScope. A Nothing scope here is passed straight to
        ' ManagementObject.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is the object every property accessor reads and writes. In the non-embedded case
        ' it and PrivateLateBoundObject must refer to the same instance, or Put would commit a
        ' different copy from the one edited.
        curObj = PrivateLateBoundObject
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The object must be of this class or a derived class, or an ArgumentException is thrown
        ' before any field is bound.
        If CheckIfProperClass(theObject) = True Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' Initializes a new instance of the OSRecoveryConfiguration class.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Wraps a ManagementBaseObject, such as a value embedded in another object's property.
        ' PrivateLateBoundObject stays Nothing in this mode.
        If CheckIfProperClass(theObject) = True Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' In embedded mode, Scope and Path read as Nothing, their setters do nothing, setters
            ' never Put, and CommitObject does nothing. Edits stay in the wrapped object.
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ' The property that returns the namespace of the WMI class.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is a constant. It does not reflect the namespace of a scope actually in use.
            Return "root\CimV2"
        End Get
    End Property
    
    ' The property that returns the class name of the WMI class.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' The class name comes from the bound object when one exists. This lets an instance of
            ' a derived class report its own name. An unbound object, or one with a null or empty
            ' __CLASS, falls back to CreatedClassName.
            If (Not (curObj) Is Nothing) AndAlso (Not (curObj.ClassPath) Is Nothing) Then
                strRet = CType(curObj("__CLASS"),String)
                If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property
    
    ' Property returns the namespace and path of this object.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ' Property that points to the WMI object in case of late bound use. It is of
    ' type ManagementBaseObject and can be used to access 
    ' any property of the WMI object.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ' The ManagementScope of the WMI object.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Assigning a scope to an embedded object is silently ignored.
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    ' Property to indicate if the object gets committed immediately after setting 
    '  a property.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ' The ManagementPath property of the WMI object which is now being used.
    <Browsable(True)>  _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = False) Then
                ' Unlike the constructor check, this runs while curObj is already bound, so the
                ' new path is compared against the current object's __CLASS. For an instance of a
                ' derived class, that is the derived name.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ' The ManagementScope property which is used by all the instances of the class.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' The value is shared by every instance in the process and is read by GetInstances and
            ' CreateInstance whenever no scope is given. The constructors do not read it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ' The AutoReboot property determines whether the system will automatically 
    ' reboot during a recovery operation.
    '   Values: TRUE or FALSE. If TRUE, the system will automatically 
    '   rebooted.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsAutoRebootNull() As Boolean
        Get
            If (curObj("AutoReboot") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The AutoReboot property determines whether the system will automatically 
    ' reboot during a recovery operation.
    '   Values: TRUE or FALSE. If TRUE, the system will automatically 
    '   rebooted.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The AutoReboot property determines whether the system will automatically reboot during a recovery operation."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, the system will automatically rebooted.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public Property AutoReboot() As Boolean
        Get
            ' A null WMI value reads back as False. Use IsAutoRebootNull to tell an unset value
            ' apart from an explicit False.
            If (curObj("AutoReboot") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("AutoReboot"),Boolean)
            End If
        End Get
        Set
            ' The value changes only the in-memory copy of the object. It reaches the machine only
            ' through Put.
            curObj("AutoReboot") = value
            ' Each setter issues its own Put while AutoCommit is on, so setting several properties
            ' makes several round trips. Turn AutoCommit off and call CommitObject once to write
            ' them together. An embedded object is never written back, because it has no
            ' PrivateLateBoundObject to Put.
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' A short textual description (one-line string) of the CIM_Setting object.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    ' The DebugFilePath property indicates the path to the debug file. A debug file 
    ' is created with the memory state of the machine after a machine failure.
    '   Example: %systemRoot%\Memory.dmp
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The DebugFilePath property indicates the path to the debug file. A debug file is created with the memory state of the machine after a machine failure."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: %systemRoot%\Memory.dmp")>  _
    Public Property DebugFilePath() As String
        Get
            Return CType(curObj("DebugFilePath"),String)
        End Get
        Set
            curObj("DebugFilePath") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The DebugInfoType property indicates what type of debugging information is to 
    ' be written to the log file.
    '   Values: 0 = None 
    '   1 = Complete memory dump 
    '   2 = Kernel memory dump 
    '   3 = Small memory dump (64KB)
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDebugInfoTypeNull() As Boolean
        Get
            If (curObj("DebugInfoType") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The DebugInfoType property indicates what type of debugging information is to 
    ' be written to the log file.
    '   Values: 0 = None 
    '   1 = Complete memory dump 
    '   2 = Kernel memory dump 
    '   3 = Small memory dump (64KB)
    <Browsable(True)>  _
    <DescriptionAttribute("The DebugInfoType property indicates what type of debugging information is to be written to" &
        " the log file."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: 0 = None "&Global.Microsoft.VisualBasic.ChrW(10)&"1"&
        " = Complete memory dump "&Global.Microsoft.VisualBasic.ChrW(10)&"2 = Kernel memory dump "&Global.Microsoft.VisualBasic.ChrW(10)&"3 ="&
        " Small memory dump (64KB)")>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public Property DebugInfoType() As DebugInfoTypeValues
        Get
            If (curObj("DebugInfoType") Is Nothing) Then
                ' A null DebugInfoType reads back as None (0). Use IsDebugInfoTypeNull to tell
                ' unset apart from an explicit None.
                Return CType(System.Convert.ToInt64(0),DebugInfoTypeValues)
            Else
                ' Convert.ToInt64 widens whatever integer type WMI returns to Long, the underlying
                ' type of DebugInfoTypeValues, before the enum cast.
                Return CType(System.Convert.ToInt64(curObj("DebugInfoType")),DebugInfoTypeValues)
            End If
        End Get
        Set
            ' The enum is stored as its Long value. The WMI layer is left to convert it to the
            ' property's CIM type when the object is written.
            curObj("DebugInfoType") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' A textual description of the CIM_Setting object.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("A textual description of the CIM_Setting object.")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    ' The ExpandedDebugFilePath property is an expanded version of the DebugFilePath 
    ' property. 
    '   Example: C:\WinNT\Memory.dmp
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The ExpandedDebugFilePath property is an expanded version of the DebugFilePath property. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: C:\WinNT\Memory.dmp")>  _
    Public Property ExpandedDebugFilePath() As String
        Get
            Return CType(curObj("ExpandedDebugFilePath"),String)
        End Get
        Set
            curObj("ExpandedDebugFilePath") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The ExpandedMiniDumpDirectory property is an expanded version of the 
    ' MiniDumpDirectory property. 
    '   Example: C:\WinNT\MiniDump
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The ExpandedMiniDumpDirectory property is an expanded version of the MiniDumpDirectory prop"& _ 
            "erty. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: C:\WinNT\MiniDump")>  _
    Public Property ExpandedMiniDumpDirectory() As String
        Get
            Return CType(curObj("ExpandedMiniDumpDirectory"),String)
        End Get
        Set
            curObj("ExpandedMiniDumpDirectory") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The KernelDumpOnly property has been deprecated in favor of the DebugInfoType 
    ' property in the same class.  All future work should use this new property.  
    ' The KernelDumpOnly property indicates whether only kernel debug information 
    ' will be written to the debug log file. 
    '   Values TRUE or FALSE. If TRUE, then only the state of kernel is written to a 
    '   file in the event of a system failure. If FALSE, 
    '   the system will try to log the state of the memory and any devices that can 
    '   provide information about the system when it failed.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsKernelDumpOnlyNull() As Boolean
        Get
            If (curObj("KernelDumpOnly") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The KernelDumpOnly property has been deprecated in favor of the DebugInfoType 
    ' property in the same class.  All future work should use this new property.  
    ' The KernelDumpOnly property indicates whether only kernel debug information 
    ' will be written to the debug log file. 
    '   Values TRUE or FALSE. If TRUE, then only the state of kernel is written to a 
    '   file in the event of a system failure. If FALSE, 
    '   the system will try to log the state of the memory and any devices that can 
    '   provide information about the system when it failed.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The KernelDumpOnly property has been deprecated in favor of the DebugInfoType property in th"&
        "e same class.  All future work should use this new property.  "&Global.Microsoft.VisualBasic.ChrW(10)&"The Kernel"&
        "DumpOnly property indicates whether only kernel debug information will be written"&
        " to the debug log file. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values TRUE or FALSE. If TRUE, then only the state of "&
        "kernel is written to a file in the event of a system failure. If FALSE, the syste"& _ 
            "m will try to log the state of the memory and any devices that can provide infor"& _ 
            "mation about the system when it failed.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public Property KernelDumpOnly() As Boolean
        Get
            If (curObj("KernelDumpOnly") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("KernelDumpOnly"),Boolean)
            End If
        End Get
        Set
            curObj("KernelDumpOnly") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The MiniDumpDirectory property indicates the directory where small memory 
    ' dump files will be recorded and accumulated. 
    '   Example: %systemRoot%\MiniDump
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The MiniDumpDirectory property indicates the directory where small memory dump files will be "&
        "recorded and accumulated. "&Global.Microsoft.VisualBasic.ChrW(10)&"Example: %systemRoot%\MiniDump")>  _
    Public Property MiniDumpDirectory() As String
        Get
            Return CType(curObj("MiniDumpDirectory"),String)
        End Get
        Set
            curObj("MiniDumpDirectory") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The Name property contains an identifying name for this instance of the 
    ' Win32_OSRecoveryConfiguration class.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The Name property contains an identifying name for this instance of the Win32_OSRecoveryConfi"& _ 
        "guration class.")>  _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    ' The OverwriteExistingDebugFile property indicates whether a new log file will 
    ' overwrite an existing one. 
    '   Values: TRUE or FALSE. If TRUE, the existing debug file will be overwritten. 
    '   If FALSE, a log file is not written if the filename already exists.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsOverwriteExistingDebugFileNull() As Boolean
        Get
            If (curObj("OverwriteExistingDebugFile") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The OverwriteExistingDebugFile property indicates whether a new log file will 
    ' overwrite an existing one. 
    '   Values: TRUE or FALSE. If TRUE, the existing debug file will be overwritten. 
    '   If FALSE, a log file is not written if the filename already exists.
    <Browsable(True)>  _
    <DescriptionAttribute("The OverwriteExistingDebugFile property indicates whether a new log file will overwrite an e"& _ 
        "xisting one. "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, the existing debug file will be overwritten."& _ 
            " If FALSE, a log file is not written if the filename already exists.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property OverwriteExistingDebugFile() As Boolean
        Get
            If (curObj("OverwriteExistingDebugFile") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("OverwriteExistingDebugFile"),Boolean)
            End If
        End Get
        Set
            curObj("OverwriteExistingDebugFile") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The SendAdminAlert property indicates whether or not an alert message will be 
    ' sent to the system administrator in the event of an operating system failure.
    '   Values: TRUE or FALSE. If TRUE, the system will send an alert to the 
    '   system administrator.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSendAdminAlertNull() As Boolean
        Get
            If (curObj("SendAdminAlert") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The SendAdminAlert property indicates whether or not an alert message will be 
    ' sent to the system administrator in the event of an operating system failure.
    '   Values: TRUE or FALSE. If TRUE, the system will send an alert to the 
    '   system administrator.
    <Browsable(True)>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("The SendAdminAlert property indicates whether or not an alert message will be sent to the sys"& _ 
        "tem administrator in the event of an operating system failure."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or"& _ 
            " FALSE. If TRUE, the system will send an alert to the system administrator.")>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property SendAdminAlert() As Boolean
        Get
            If (curObj("SendAdminAlert") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("SendAdminAlert"),Boolean)
            End If
        End Get
        Set
            curObj("SendAdminAlert") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The identifier by which the CIM_Setting object is known.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The identifier by which the CIM_Setting object is known.")>  _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"),String)
        End Get
    End Property
    
    ' The WriteDebugInfo property has been deprecated in favor of the DebugInfoType 
    ' property in the same class.  All future work should use this new property.  
    ' The WriteDebugInfo property indicates whether or not debugging information is 
    ' to be written to a log file.
    '   Values: TRUE or FALSE. If TRUE, debug information is written to a file.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsWriteDebugInfoNull() As Boolean
        Get
            If (curObj("WriteDebugInfo") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The WriteDebugInfo property has been deprecated in favor of the DebugInfoType 
    ' property in the same class.  All future work should use this new property.  
    ' The WriteDebugInfo property indicates whether or not debugging information is 
    ' to be written to a log file.
    '   Values: TRUE or FALSE. If TRUE, debug information is written to a file.
    <Browsable(True)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <DescriptionAttribute("The WriteDebugInfo property has been deprecated in favor of the DebugInfoType property in th"&
        "e same class.  All future work should use this new property.  "&Global.Microsoft.VisualBasic.ChrW(10)&"The WriteDebugI"&
        "nfo property indicates whether or not debugging information is to be written to "& _ 
            "a log file."&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, debug information is written to a file.")>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    Public Property WriteDebugInfo() As Boolean
        Get
            If (curObj("WriteDebugInfo") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("WriteDebugInfo"),Boolean)
            End If
        End Get
        Set
            curObj("WriteDebugInfo") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' The WriteToSystemLog property indicates whether or not events will be written 
    ' to a system log.  
    '   Values: TRUE or FALSE. If TRUE, information will be written to a system log 
    '   file.
    <Browsable(False)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsWriteToSystemLogNull() As Boolean
        Get
            If (curObj("WriteToSystemLog") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    ' The WriteToSystemLog property indicates whether or not events will be written 
    ' to a system log.  
    '   Values: TRUE or FALSE. If TRUE, information will be written to a system log 
    '   file.
    <Browsable(True)>  _
    <TypeConverter(GetType(WMIValueTypeConverter))>  _
    <DescriptionAttribute("The WriteToSystemLog property indicates whether or not events will be written to a system log"& _ 
        ".  "&Global.Microsoft.VisualBasic.ChrW(10)&"Values: TRUE or FALSE. If TRUE, information will be written to a system l"& _ 
            "og file.")>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property WriteToSystemLog() As Boolean
        Get
            If (curObj("WriteToSystemLog") Is Nothing) Then
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("WriteToSystemLog"),Boolean)
            End If
        End Get
        Set
            curObj("WriteToSystemLog") = value
            If ((isEmbedded = false)  _
                        AndAlso (AutoCommitProp = true)) Then
                PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ' Helper method used to compare the passed parameters to this instance.
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((path Is Nothing)  _
                    OrElse (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) <> 0)) Then
            ' A path naming another class is not rejected outright. The object is fetched and its
            ' __DERIVATION is inspected, so a path to a subclass of Win32_OSRecoveryConfiguration
            ' is still accepted. This costs a round trip to the WMI service.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
        Return true
    End Function
    
    ' Helper method used to compare the passed parameters to this instance.
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' An object passes if its __CLASS equals this class name, compared case-insensitively
        ' under the invariant culture. It also passes if any entry in its __DERIVATION list
        ' matches, which lets instances of derived classes be wrapped.
        If ((theObj Is Nothing)  _
                    OrElse (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) <> 0)) Then
            ' __DERIVATION holds the ancestor class names. When it is absent, the object is
            ' rejected.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
            Return false
        End If
        Return true
    End Function
    
    ' Private method to check if we have to serialize the property "AutoReboot"
    Private Function ShouldSerializeAutoReboot() As Boolean
        ' The designer calls ShouldSerializeX and ResetX by name through reflection, so these
        ' Private members are still in use. A property is serialized only when its WMI value is
        ' not null.
        If (Me.IsAutoRebootNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "AutoReboot"
    Private Sub ResetAutoReboot()
        ' Assigning Nothing clears the property to null, so IsAutoRebootNull becomes True and the
        ' getter reports False again. The same Put rule as in the setters applies.
        curObj("AutoReboot") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to reset the property value "DebugFilePath"
    Private Sub ResetDebugFilePath()
        curObj("DebugFilePath") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property "DebugInfoType"
    Private Function ShouldSerializeDebugInfoType() As Boolean
        If (Me.IsDebugInfoTypeNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "DebugInfoType"
    Private Sub ResetDebugInfoType()
        curObj("DebugInfoType") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to reset the property value "ExpandedDebugFilePath"
    Private Sub ResetExpandedDebugFilePath()
        curObj("ExpandedDebugFilePath") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to reset the property value "ExpandedMiniDumpDirectory"
    Private Sub ResetExpandedMiniDumpDirectory()
        curObj("ExpandedMiniDumpDirectory") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property "KernelDumpOnly"
    Private Function ShouldSerializeKernelDumpOnly() As Boolean
        If (Me.IsKernelDumpOnlyNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "KernelDumpOnly"
    Private Sub ResetKernelDumpOnly()
        curObj("KernelDumpOnly") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to reset the property value "MiniDumpDirectory"
    Private Sub ResetMiniDumpDirectory()
        curObj("MiniDumpDirectory") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property 
    ' "OverwriteExistingDebugFile"
    Private Function ShouldSerializeOverwriteExistingDebugFile() As Boolean
        If (Me.IsOverwriteExistingDebugFileNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "OverwriteExistingDebugFile"
    Private Sub ResetOverwriteExistingDebugFile()
        curObj("OverwriteExistingDebugFile") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property "SendAdminAlert"
    Private Function ShouldSerializeSendAdminAlert() As Boolean
        If (Me.IsSendAdminAlertNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "SendAdminAlert"
    Private Sub ResetSendAdminAlert()
        curObj("SendAdminAlert") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property "WriteDebugInfo"
    Private Function ShouldSerializeWriteDebugInfo() As Boolean
        If (Me.IsWriteDebugInfoNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "WriteDebugInfo"
    Private Sub ResetWriteDebugInfo()
        curObj("WriteDebugInfo") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Private method to check if we have to serialize the property "WriteToSystemLog"
    Private Function ShouldSerializeWriteToSystemLog() As Boolean
        If (Me.IsWriteToSystemLogNull <> true) Then
            Return true
        End If
        Return false
    End Function
    
    ' Private method to reset the property value "WriteToSystemLog"
    Private Sub ResetWriteToSystemLog()
        curObj("WriteToSystemLog") = Nothing
        If ((isEmbedded = false)  _
                    AndAlso (AutoCommitProp = true)) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    ' Method used to commit the changes made to the WMI object.
    <Browsable(True)>  _
    Public Overloads Sub CommitObject()
        ' An embedded object has nothing to write to, so this call does nothing for it.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
        
    End Sub
    
    ' Helper method to contruct a WMI object path from a key.
    Private Overloads Shared Function ConstructPath(ByVal keyName As String) As String
        ' Builds an instance path keyed on Name. For example, keyName "Sample" gives
        ' root\CimV2:Win32_OSRecoveryConfiguration.Name="Sample".
        Dim strPath As String
        strPath = "root\CimV2:Win32_OSRecoveryConfiguration"
        strPath = (strPath & ".Name=" & """" & keyName.Replace("\", "\\").Replace("""", "\""") & """")
        Return strPath
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances() As OSRecoveryConfigurationCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal condition As String) As OSRecoveryConfigurationCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As OSRecoveryConfigurationCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As OSRecoveryConfigurationCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As OSRecoveryConfigurationCollection
        ' Scope precedence is the caller's scope first, then StaticScope, then a new local scope
        ' on root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = "Win32_OSRecoveryConfiguration"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Caller-supplied options are used as given. Only the default options get EnsureLocatable,
        ' which keeps each returned object's path so that Put and Delete can address it later.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New OSRecoveryConfigurationCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As OSRecoveryConfigurationCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As OSRecoveryConfigurationCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ' Used to enumerate all the existing instances of the WMI class.
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As OSRecoveryConfigurationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE clause, and selectedProperties limits the columns fetched.
        ' Nothing for either means no filter or all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_OSRecoveryConfiguration", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        ' Locatable results keep their object paths, which the wrappers need in order to commit or
        ' delete the instance.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New OSRecoveryConfigurationCollection(ObjectSearcher.Get)
    End Function
    
    ' Used to create a new instance of the WMI class..
    <Browsable(True)>  _
    Public Shared Function CreateInstance() As OSRecoveryConfiguration
        ' Scope follows the same rule as GetInstances: StaticScope if set, otherwise a new local
        ' scope on root\CimV2.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory. It is written to the machine by the first setter
        ' call while AutoCommit is on, or by CommitObject.
        Return New OSRecoveryConfiguration(ClassObj.CreateInstance)
    End Function
    
    ' Method is used to delete this object. A user can also delete the object by
    ' calling Delete method of the WMI object.
    <Browsable(True)>  _
    Public Sub Delete()
        ' The instance is removed through its own path, so the object must have been bound to a
        ' path.
        PrivateLateBoundObject.Delete
    End Sub
    
    ' Enumerator implementation for enumerating instances of the class.
    Public Class OSRecoveryConfigurationCollection
        Implements ICollection
        
        ''' <summary>
        ''' The collection holds the raw WMI result set and wraps items only as they are read or
        ''' copied out.
        ''' </summary>
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        <Browsable(False)>  _
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        ''' <summary>
        ''' The collection itself serves as the lock object. It does not use the underlying
        ''' ManagementObjectCollection's root.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Dim lastIndex As Integer = (index + Me.ObjectCollection.Count)
            Do While (i < lastIndex)
                ' The base CopyTo fills the array with raw ManagementObject entries, and this loop
                ' then replaces each slot with a wrapper. Each element is cast to
                ' ManagementObject, so every slot the loop visits must hold one.
                array.SetValue(New OSRecoveryConfiguration(CType(array.GetValue(i),ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New OSRecoveryConfigurationEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class OSRecoveryConfigurationEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current. Two reads of the same
                    ' position therefore return distinct wrapper objects that compare unequal by
                    ' reference.
                    Return New OSRecoveryConfiguration(CType(Me.ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' The converter wraps the standard converter of the property's declared type. Every
        ''' operation except ConvertTo is delegated to it unchanged.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' Without a designer context there is no way to learn whether the value is null, so
            ' the value is passed to the base converter unchanged.
            If (Not (context) Is Nothing) Then
                ' A property whose ShouldSerialize method returns False holds a null WMI value. It
                ' is shown as an empty string rather than the False or 0 default that the typed
                ' getter would report.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Embedded class to represent WMI system Properties.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Reads the double-underscore system properties from whichever object backs the wrapper.
        ''' For an embedded object, these are the embedded object's own values.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        ' Property to hold the genus of the WMI object.
        <Browsable(True)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        ' Property to hold the name of the class.
        <Browsable(True)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        ' Property to hold the name of the superclass.
        <Browsable(True)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        ' Property to hold the name of the top-level class.
        <Browsable(True)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        ' Property to hold the relative path of the object.
        <Browsable(True)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        ' Property to hold the number of properties.
        <Browsable(True)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        ' Property to hold the class hierarchy.
        <Browsable(True)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        ' Property to hold the name of the server.
        <Browsable(True)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        ' Property to hold the namespace of the WMI object.
        <Browsable(True)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        ' Property to hold the full path of the object.
        <Browsable(True)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    ' Enumeration DebugInfoTypeValues, indicates what type of debugging information 
    ' is to be written to the log file.
    '   Values: 0 = None 
    '   1 = Complete memory dump 
    '   2 = Kernel memory dump 
    '   3 = Small memory dump (64KB)
    Public Enum DebugInfoTypeValues As Long
        
        ''' <summary>
        ''' The members mirror the integer values WMI stores in DebugInfoType, and the enum is
        ''' declared As Long to match the Long conversion in the getter.
        ''' </summary>
        None = 0
        
        Complete_memory_dump = 1
        
        Kernel_memory_dump = 2
        
        Small_memory_dump = 3
    End Enum
End Class
