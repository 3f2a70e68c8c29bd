' Wraps instances of the WMI class Win32_Desktop in the root\CimV2 namespace as a
' designer-friendly component with typed, read-only properties for desktop settings. Each instance
' holds one backing WMI object, and every property getter reads a named value from it through
' curObj. That object is either a ManagementObject bound to a path or an embedded
' ManagementBaseObject. Constructors and the Path setter run a class check that accepts
' Win32_Desktop or any class derived from it. Shared GetInstances and CreateInstance pick a scope
' from an argument, then the shared StaticScope, then a new root\CimV2 scope; the nested
' collection and enumerator wrap each returned ManagementObject in a new Desktop. The nested type
' converter works with the private ShouldSerialize methods so that null WMI values show as blank
' text instead of zero or False.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


''' <summary>
''' Inherits Component so the wrapper can sit on a designer surface. The attributes on its members
''' decide what a property grid shows and what designer serialization writes.
''' </summary>
Public Class Desktop
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' A second view over the same backing object that exposes its WMI system properties. Every
    ''' constructor creates it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' The bound object for non-embedded instances. It stays Nothing when the wrapper is built from
    ''' a ManagementBaseObject, which is why Scope, Path and CommitObject test isEmbedded before
    ''' touching it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Every constructor sets this to True, and AutoCommit exposes it. CommitObject writes back
    ''' without consulting it.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor. It has no path or scope of its own here.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads: PrivateLateBoundObject or embeddedObj, whichever the
    ''' constructor set. It is still Nothing while a constructor runs its class check, so
    ''' ManagementClassName falls back to CreatedClassName during that check.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only for wrappers built from a ManagementBaseObject. It switches Scope, Path and
    ''' CommitObject into their do-nothing branches.
    ''' </summary>
    Private isEmbedded As Boolean = False
    
    ''' <summary>
    ''' Namespace given to the scope that CreateInstance builds when no shared scope is set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Class name used by CreateInstance and as the fallback answer of ManagementClassName.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_Desktop"
    
    ''' <summary>
    ''' Shared by all instances and threads. When it is set, GetInstances and CreateInstance use it
    ''' whenever no scope argument is given. Nothing means a fresh root\CimV2 scope is built on each
    ''' call.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ' Shared helper method Path
    Private Shared Function ConstructPath(ByVal keyName As String) As String
        ' Builds a full object path keyed on Name. For keyName MainProf the result is
        ' root\CimV2:Win32_Desktop.Name="MainProf". keyName is placed between the quotes, with
        ' backslashes and quotes escaped.
        Dim strPath As String = "root\CimV2:Win32_Desktop"
        ' Backslashes must be doubled before quotes are escaped, because the reverse order would
        ' double the backslash just added for each quote. Example: C:\x"y becomes C:\\x\"y, giving
        ' Name="C:\\x\"y".
        strPath = String.Concat(strPath, String.Concat(".Name=", String.Concat("""", String.Concat(keyName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function
    
    Public Sub New()
        ' Produces an unbound object. Because path is Nothing, the class check is skipped and
        ' nothing is fetched until a path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyName As String)
        ' The key becomes a full path through ConstructPath. That path names Win32_Desktop, so the
        ' class check succeeds on the path alone without contacting WMI.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        ' Same as the key-only overload, but the object is bound under the given scope instead of
        ' the default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyName)), Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' All path-based overloads end here. The class check runs before the bound object is
        ' created. A path naming another class is accepted only if the object it points to is
        ' Win32_Desktop or derives from it; otherwise ArgumentException is thrown and no state is
        ' kept.
        MyBase.New()
        Me.AutoCommitProp = true
        If Not (path Is Nothing) Then
            If CheckIfProperClass(mgmtScope, path, getOptions) <> true Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The ManagementObject is created even when path is Nothing, giving an unbound object
        ' whose path can be set later through Path.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        Me.AutoCommitProp = true
        ' Checks the already-fetched object's __CLASS or __DERIVATION instead of a path. On
        ' failure nothing is stored and ArgumentException is thrown.
        If CheckIfProperClass(theObject) = true Then
            PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Chosen for arguments typed as ManagementBaseObject, such as embedded objects; an argument
    ''' typed ManagementObject resolves to the overload above. It marks the wrapper as embedded, so
    ''' Scope and Path return Nothing and ignore assignments, and CommitObject does nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        Me.AutoCommitProp = true
        If CheckIfProperClass(theObject) = true Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text, independent of the scope or path the backing object actually uses.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the static name and replaces it with the backing object's __CLASS when
            ' that is available and not empty. For an instance of a derived class this returns the
            ' derived name, so later class checks compare against that name rather than
            ' Win32_Desktop.
            Dim strRet As String = CreatedClassName
            If Not (curObj Is Nothing) Then
                If Not (curObj.ClassPath Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' The same wrapper object for the whole life of this instance, built over the backing
            ' object in the constructor.
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Gives callers the raw object, for reading properties this wrapper does not expose.
            ' For embedded instances this is the embedded object.
            Return curObj
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects carry no scope here, so Nothing is returned instead of reading the
            ' unset bound object.
            If (Me.isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' For embedded instances the assignment is silently dropped.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            ' Stored and returned only; no shown member changes its behaviour based on this flag.
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                ' Embedded instances have no path, so the getter returns Nothing for them.
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' Checked against ManagementClassName, which by now reflects the current object's
                ' __CLASS. An invalid path throws and leaves the old path in place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            ' Affects every later GetInstances or CreateInstance call that relies on the shared
            ' default, across all instances.
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsBorderWidthNull() As Boolean
        Get
            ' The null test behind ShouldSerializeBorderWidth. The BorderWidth getter alone cannot
            ' tell a null value from 0.
            If (curObj("BorderWidth") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The BorderWidth property sets the width of the borders around all windows with a"& _ 
        "djustable borders." & vbLf & "Example: 3.")>  _
    Public ReadOnly Property BorderWidth() As UInt32
        Get
            ' A null WMI value is reported as 0. Check IsBorderWidthNull to tell it apart from a
            ' real 0.
            If (curObj("BorderWidth") is nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' Unboxes the stored uint32 directly; with Option Strict Off, CType also converts
                ' other numeric boxes.
                Return CType(curObj("BorderWidth"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("A short textual description (one-line string) of the CIM_Setting object.")>  _
    Public ReadOnly Property Caption() As String
        Get
            ' String properties have no null flag. A null value comes back as Nothing through
            ' CType.
            Return CType(curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCoolSwitchNull() As Boolean
        Get
            ' The null test behind ShouldSerializeCoolSwitch and therefore behind the blank
            ' display of a missing value.
            If (curObj("CoolSwitch") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The CoolSwitch property indicates whether fasttask switching is turned on. Fast ta"& _ 
        "sk switching allows the user to switch between windows using the ALT+TAB keyboa"& _ 
        "rd combination.")>  _
    Public ReadOnly Property CoolSwitch() As Boolean
        Get
            If (curObj("CoolSwitch") is Nothing) Then
                ' Convert.ToBoolean(0) is False, so a null value reads as False. Only
                ' IsCoolSwitchNull distinguishes it from a stored False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("CoolSwitch"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsCursorBlinkRateNull() As Boolean
        Get
            ' True when the WMI value is null. In that case CursorBlinkRate still returns 0.
            If (curObj("CursorBlinkRate") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The CursorBlinkRate property indicates the length of time between successive curs"& _ 
        "or blinks." & vbLf & "Example: 530.")>  _
    Public ReadOnly Property CursorBlinkRate() As UInt32
        Get
            If (curObj("CursorBlinkRate") is Nothing) Then
                ' A null value reads as 0, the same as a stored rate of zero.
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("CursorBlinkRate"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("A textual description of the CIM_Setting object.")>  _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDragFullWindowsNull() As Boolean
        Get
            ' Null flag for DragFullWindows, whose getter maps null to False.
            If (curObj("DragFullWindows") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The DragFullWindows property indicates whether the contents of a window are show"& _ 
        "n when a user moves the window." & vbLf & "Values: TRUE or FALSE. A value of TRUE indicates"& _ 
        " the content of the window is displayed while the user moves the window.")>  _
    Public ReadOnly Property DragFullWindows() As Boolean
        Get
            If (curObj("DragFullWindows") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("DragFullWindows"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsGridGranularityNull() As Boolean
        Get
            ' Null flag for GridGranularity, whose getter maps null to 0.
            If (curObj("GridGranularity") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The GridGranularity property indicates the spacing of the grid that windows are b"& _ 
        "ound to on the desktop. This makes organizing windows easier. The spacing is usu"& _ 
        "ally fine enough that the user does not notice it." & vbLf & "Example: 1.")>  _
    Public ReadOnly Property GridGranularity() As UInt32
        Get
            If (curObj("GridGranularity") is nothing) Then
                ' A null value reads as 0.
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("GridGranularity"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsIconSpacingNull() As Boolean
        Get
            ' Null flag for IconSpacing. It feeds ShouldSerializeIconSpacing.
            If (curObj("IconSpacing") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The IconSpacing property specifies the spacing between icons." & vbLf & "Example: 75")>  _
    Public ReadOnly Property IconSpacing() As UInt32
        Get
            If (curObj("IconSpacing") is nothing) Then
                ' A null value reads as 0.
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("IconSpacing"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The IconTitleFaceName property indicates the nameof the font used for the names o"& _ 
        "f the icons." & vbLf & "Example: MS San Serif.")>  _
    Public ReadOnly Property IconTitleFaceName() As String
        Get
            ' Returns Nothing when the WMI value is null, with no separate null flag.
            Return CType(curObj("IconTitleFaceName"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsIconTitleSizeNull() As Boolean
        Get
            ' Null flag for IconTitleSize, whose getter maps null to 0.
            If (curObj("IconTitleSize") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The IconTitleSize property indicates the icon font size." & vbLf & "Example: 9.")>  _
    Public ReadOnly Property IconTitleSize() As UInt32
        Get
            If (curObj("IconTitleSize") is Nothing) Then
                ' A null value reads as 0.
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("IconTitleSize"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsIconTitleWrapNull() As Boolean
        Get
            ' Null flag for IconTitleWrap, whose getter maps null to False.
            If (curObj("IconTitleWrap") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The IconTitleWrap property indicates whether the icon's title text wraps to the n"& _ 
        "ext line." & vbLf & "Values: TRUE or FALSE. A value of TRUE indicates the title wraps to t"& _ 
        "he next line.")>  _
    Public ReadOnly Property IconTitleWrap() As Boolean
        Get
            If (curObj("IconTitleWrap") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("IconTitleWrap"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Name property indicates the name that identifies the current desktop profile."& _ 
        vbLf & "Example: MainProf")>  _
    Public ReadOnly Property Name() As String
        Get
            ' The key property used by ConstructPath. It can be Nothing on an unbound or newly
            ' spawned instance until it is filled.
            Return CType(curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Pattern property indicates the name of the pattern used as the background for"& _ 
        " the desktop")>  _
    Public ReadOnly Property Pattern() As String
        Get
            Return CType(curObj("Pattern"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsScreenSaverActiveNull() As Boolean
        Get
            ' Null flag for ScreenSaverActive, whose getter maps null to False.
            If (curObj("ScreenSaverActive") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The ScreenSaverActive property indicates whether the screen saver is active." & vbLf & "Val"& _ 
        "ues: TRUE or FALSE. A value of TRUE indicates the screen saver is active.")>  _
    Public ReadOnly Property ScreenSaverActive() As Boolean
        Get
            If (curObj("ScreenSaverActive") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ScreenSaverActive"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The ScreenSaverExecutable property indicates the name of the current screen saver"& _ 
        " executable file." & vbLf & "Example: LOGON.SCR.")>  _
    Public ReadOnly Property ScreenSaverExecutable() As String
        Get
            Return CType(curObj("ScreenSaverExecutable"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsScreenSaverSecureNull() As Boolean
        Get
            ' Null flag for ScreenSaverSecure, whose getter maps null to False.
            If (curObj("ScreenSaverSecure") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The ScreenSaverSecure property determines whether the password is enabled for the"& _ 
        " screen saver." & vbLf & "Values: TRUE or FALSE.  If TRUE, the screen saver password is en"& _ 
        "abled.")>  _
    Public ReadOnly Property ScreenSaverSecure() As Boolean
        Get
            If (curObj("ScreenSaverSecure") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("ScreenSaverSecure"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsScreenSaverTimeoutNull() As Boolean
        Get
            ' Null flag for ScreenSaverTimeout, whose getter maps null to 0.
            If (curObj("ScreenSaverTimeout") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The ScreenSaverTimeout property indicates the amount of time that passes before t"& _ 
        "he screen saver starts.")>  _
    Public ReadOnly Property ScreenSaverTimeout() As UInt32
        Get
            If (curObj("ScreenSaverTimeout") is nothing) Then
                ' A null value reads as 0, which cannot be told apart from a zero timeout without
                ' IsScreenSaverTimeoutNull.
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("ScreenSaverTimeout"),UInt32)
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The identifier by which the CIM_Setting object is known.")>  _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(curObj("SettingID"),String)
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Wallpaper property indicates the file name for the wallpaper design on the bac"& _ 
        "kground of the desktop." & vbLf & "Example: WINNT.BMP")>  _
    Public ReadOnly Property Wallpaper() As String
        Get
            Return CType(curObj("Wallpaper"),String)
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsWallpaperStretchedNull() As Boolean
        Get
            ' Null flag for WallpaperStretched, whose getter maps null to False.
            If (curObj("WallpaperStretched") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The WallpaperStretched property indicates whether the wallpaper is stretched to f"& _ 
        "ill the entire screen. Microsoft Plus! must be installed before this option is a"& _ 
        "vailable." & vbLf & "Values: TRUE and FALSE. A value of TRUE indicates the wallpaper is st"& _ 
        "retched to fit the entire screen. If FALSE, the wallpaper retains its original d"& _ 
        "imensions on the desktop background.")>  _
    Public ReadOnly Property WallpaperStretched() As Boolean
        Get
            If (curObj("WallpaperStretched") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("WallpaperStretched"),Boolean)
            End If
        End Get
    End Property
    
    <Browsable(false)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsWallpaperTiledNull() As Boolean
        Get
            ' Null flag for WallpaperTiled, whose getter maps null to False.
            If (curObj("WallpaperTiled") is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true)>  _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    <TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("The WallpaperTiled property indicates whether the wallpaper is tiled or centered."& _ 
        vbLf & "Values: TRUE or FALSE. A value of TRUE indicates the wallpaper is tiled.")>  _
    Public ReadOnly Property WallpaperTiled() As Boolean
        Get
            If (curObj("WallpaperTiled") is Nothing) Then
                ' A null value reads as False.
                Return System.Convert.ToBoolean(0)
            Else
                Return CType(curObj("WallpaperTiled"),Boolean)
            End If
        End Get
    End Property
    
    ' Helper method to compare the classname
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If (path Is Nothing) Then
            ' With no path to inspect, an object is built from the arguments and its class
            ' properties are checked instead.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        Else
            ' Case-insensitive comparison with invariant culture of the class named in the path. A
            ' match returns True without fetching anything; for example, win32_desktop in a path
            ' matches Win32_Desktop.
            If (String.Compare(path.ClassName,ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                Return true
            Else
                ' The path names another class, so an object is built from it and accepted only if
                ' that class derives from the expected one. Reading its properties requires
                ' fetching the object from WMI.
                Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
            End If
        End If
    End Function
    
    ' Helper method to compare the classname
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Direct match on __CLASS, compared case-insensitively with invariant culture.
        If ((Not (theObj Is Nothing))  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String),ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the class's ancestors, starting with the immediate parent. A
            ' match on any entry means theObj is an instance of a subclass. Example: a class whose
            ' derivation is {Win32_Desktop, CIM_Setting} passes on its first entry.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If Not (parents Is Nothing) Then
                Dim ctr As Integer = 0
                For ctr = 0 To parents.Length - 1
                    If (String.Compare(CType(parents.GetValue(ctr),String),ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next ctr
            End If
        End If
        ' Reached when neither the class nor any ancestor matches, or when the object has no
        ' derivation list.
        Return false
    End Function
    
    ''' <summary>
    ''' Found by the component model through the ShouldSerialize naming convention. It decides
    ''' whether designer serialization writes BorderWidth and, through
    ''' WMIValueTypeConverter.ConvertTo, whether the value is shown as blank. It returns True only
    ''' when the WMI value is non-null.
    ''' </summary>
    Private Function ShouldSerializeBorderWidth() As Boolean
        If (Me.IsBorderWidthNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for CoolSwitch: a null value is neither serialized nor displayed.
    ''' </summary>
    Private Function ShouldSerializeCoolSwitch() As Boolean
        If (Me.IsCoolSwitchNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for CursorBlinkRate.
    ''' </summary>
    Private Function ShouldSerializeCursorBlinkRate() As Boolean
        If (Me.IsCursorBlinkRateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for DragFullWindows.
    ''' </summary>
    Private Function ShouldSerializeDragFullWindows() As Boolean
        If (Me.IsDragFullWindowsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for GridGranularity.
    ''' </summary>
    Private Function ShouldSerializeGridGranularity() As Boolean
        If (Me.IsGridGranularityNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for IconSpacing.
    ''' </summary>
    Private Function ShouldSerializeIconSpacing() As Boolean
        If (Me.IsIconSpacingNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for IconTitleSize.
    ''' </summary>
    Private Function ShouldSerializeIconTitleSize() As Boolean
        If (Me.IsIconTitleSizeNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for IconTitleWrap.
    ''' </summary>
    Private Function ShouldSerializeIconTitleWrap() As Boolean
        If (Me.IsIconTitleWrapNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for ScreenSaverActive.
    ''' </summary>
    Private Function ShouldSerializeScreenSaverActive() As Boolean
        If (Me.IsScreenSaverActiveNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for ScreenSaverSecure.
    ''' </summary>
    Private Function ShouldSerializeScreenSaverSecure() As Boolean
        If (Me.IsScreenSaverSecureNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for ScreenSaverTimeout.
    ''' </summary>
    Private Function ShouldSerializeScreenSaverTimeout() As Boolean
        If (Me.IsScreenSaverTimeoutNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for WallpaperStretched.
    ''' </summary>
    Private Function ShouldSerializeWallpaperStretched() As Boolean
        If (Me.IsWallpaperStretchedNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same rule for WallpaperTiled. Each property tagged with WMIValueTypeConverter has a matching
    ''' method of this kind.
    ''' </summary>
    Private Function ShouldSerializeWallpaperTiled() As Boolean
        If (Me.IsWallpaperTiledNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            ' Writes the backing object's current values to WMI with Put. An instance from
            ' CreateInstance exists only in memory until this runs. Embedded instances are
            ' skipped, and the write happens whether or not AutoCommit is set.
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Public Shared Function GetInstances() As DesktopCollection
        ' Nothing is cast to the scope and options types so the scope/options overload is chosen.
        ' A bare Nothing could also match the overloads taking a condition string or a property
        ' array.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As DesktopCollection
        ' Routed to the query-based overload with default scope and all properties.
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As DesktopCollection
        ' Routed to the query-based overload with no condition, so every instance is returned with
        ' only the listed properties.
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As DesktopCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DesktopCollection
        ' Scope resolution order: the argument, then StaticScope, then a new scope set to
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_Desktop"
        With pathObj
            .NamespacePath = "root\CimV2"
        End With
        ' Enumerates instances of the class with no filter, unlike the overloads taking a
        ' condition.
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            ' Default options are built only when none are given; caller-supplied options are used
            ' unchanged. EnsureLocatable asks WMI to fill system properties such as __PATH, so
            ' returned objects can later be fetched again, committed or deleted.
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = true
        End If
        Return New DesktopCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DesktopCollection
        ' Passes Nothing for the property list, so all properties are returned.
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As DesktopCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As DesktopCollection
        ' Same scope resolution order as the enumeration overload.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE clause and selectedProperties the property list; Nothing for
        ' either means no filter or all properties. Example: condition Name = 'MainProf' returns
        ' only instances whose Name is MainProf.
        Dim objectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_Desktop", condition, selectedProperties))
        ' Unlike the class-enumeration overload, options are always replaced here, so callers
        ' cannot supply their own.
        Dim enumOptions As New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = true
        objectSearcher.Options = enumOptions
        Return New DesktopCollection(objectSearcher.Get())
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As Desktop
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' No scope argument is accepted: StaticScope is used if set, otherwise a new scope set to
        ' the class's namespace.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' A relative class path; the namespace comes from the scope.
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The spawned instance passes the class check because its __CLASS is Win32_Desktop. It is
        ' not stored in WMI until CommitObject calls Put.
        Return New Desktop(tmpMgmtClass.CreateInstance())
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the bound WMI instance that the backing object points to.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Read-only view over a ManagementObjectCollection. Its enumeration and CopyTo hand out
    ''' Desktop wrappers instead of raw objects, while Count and IsSynchronized come straight from
    ''' the inner collection.
    ''' </summary>
    Public Class DesktopCollection
        Implements ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            Me.ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        Public ReadOnly Property SyncRoot() As [Object] Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper rather than delegating to the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Works in two passes: the raw ManagementObjects are copied first, then each copied
            ' slot is replaced in place by a Desktop wrapping it, so array must accept both types.
            ' Example: index 2 with 3 items fills slots 2 to 4, then rewraps slots 2, 3 and 4.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + Me.ObjectCollection.Count - 1
                array.SetValue(New Desktop(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next nCtr
        End Sub
        
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the inner enumerator so For Each yields Desktop objects.
            Return New DesktopEnumerator(Me.ObjectCollection.GetEnumerator())
        End Function
        
        Public Class DesktopEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new Desktop is built on every read of Current. Two reads therefore return
                    ' different wrappers over the same ManagementObject, and each read runs the
                    ' class check.
                    Return New Desktop(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Delegated. Current is valid only after this returns True.
                Return Me.ObjectEnumerator.MoveNext()
            End Function
            
            Public Sub Reset() Implements IEnumerator.Reset
                ' Delegated to the inner enumerator.
                Me.ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class
    
    '''<SUMMARY>
    '''A Helper Class that Implements a TypeConverter
    ''' to Handle Cases with Optional Values
    '''</SUMMARY>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' The default converter for the tagged property's type, resolved once in the constructor.
        ''' Every member except ConvertTo forwards to it unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' baseType is the type of the property carrying the attribute, which the component
            ' model passes in when it creates the converter. Example: for BorderWidth this yields
            ' the UInt32 converter.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As [Object]) As [Object]
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As [Object]
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As [Object], ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As [Object], ByVal destinationType As System.Type) As Object
            ' With a design-time context, if the property reports ShouldSerializeValue False
            ' because its ShouldSerialize method found the WMI value null, the result is an empty
            ' string. So a null BorderWidth shows blank rather than 0. Without a context,
            ' conversion goes straight to the base converter and a null shows as 0 or False.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<SUMMARY>
    '''Represents System Properties for WMI Object
    '''</SUMMARY>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The same object curObj points to. Each getter below reads one WMI system property by its
        ''' double-underscore name from it.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, CType turns a missing value into 0 rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' Brackets let a reserved word serve as the member name; NAMESPACE uses the same
                ' form.
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Ancestor class names, the same list CheckIfProperClass scans when validating a
                ' subclass.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' The full object path. Like RELPATH and SERVER, it is filled for objects fetched
                ' with EnsureLocatable, which GetInstances sets by default.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
