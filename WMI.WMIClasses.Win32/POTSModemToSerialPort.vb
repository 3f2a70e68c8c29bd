' Wraps instances of the WMI association class Win32_POTSModemToSerialPort in root\CimV2 as a
' typed component whose properties read values from an underlying management object. The
' constructors either bind a ManagementObject by path or adopt an object that already exists. When
' a path or object is supplied, they check its class name before storing the object in curObj,
' which the WMI-backed getters index. GetInstances and CreateInstance fall back to the shared
' StaticScope when no scope is passed, and the nested collection and enumerator wrap each returned
' ManagementObject into this class only when it is accessed. A nested TypeConverter shows blank
' text for values whose Is…Null check is true, and ManagementSystemProperties exposes the
' double-underscore system properties of the same object.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Public Class POTSModemToSerialPort
	Inherits System.ComponentModel.Component
		
       ''' <summary>
       ''' Set by every constructor, and always wraps the same object that curObj refers to, so
       ''' SystemProperties and the typed getters read one object.
       ''' </summary>
       Private PrivateSystemProperties As ManagementSystemProperties    '  System properties
	''' <summary>
	''' Stays Nothing when the instance wraps an embedded object; Scope, Path, CommitObject and
	''' Delete work only through this field.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject    '  Private property to hold the WMI object which is the basis of the class
       ''' <summary>
       ''' Only the AutoCommit property reads or writes this value; CommitObject calls Put without
       ''' consulting it.
       ''' </summary>
       Private AutoCommitProp As Boolean = True    '  Private property to hold the Auto commit behavior
       ''' <summary>
       ''' Assigned only by the ManagementBaseObject constructor.
       ''' </summary>
       Private embeddedObj As ManagementBaseObject
       ''' <summary>
       ''' Points at PrivateLateBoundObject or at embeddedObj, whichever the constructor received,
       ''' and every typed property getter indexes it by WMI property name.
       ''' </summary>
       Private curObj As ManagementBaseObject
       ''' <summary>
       ''' Scope, Path and CommitObject test this flag to decide whether to skip the late-bound
       ''' object.
       ''' </summary>
       Private isEmbedded As Boolean = False    '  Flag indicating if the object is an embedded object. Embedded objects cannot be updated.
       ''' <summary>
       ''' Read by CreateInstance; GetInstances, OriginatingNamespace and ConstructPath use their
       ''' own literal "root\CimV2", so changing this field alone does not change them.
       ''' </summary>
       Private Shared CreatedWmiNamespace As String = "root\CimV2"
       ''' <summary>
       ''' Serves as the fallback in ManagementClassName and as the class path in CreateInstance;
       ''' GetInstances and ConstructPath repeat the class name as literals.
       ''' </summary>
       Private Shared CreatedClassName As String = "Win32_POTSModemToSerialPort"
       ''' <summary>
       ''' While this is Nothing, each GetInstances or CreateInstance call that has no scope
       ''' argument builds a fresh scope on root\CimV2.
       ''' </summary>
       Private Shared statMgmtScope As ManagementScope = Nothing    '  Shared property to hold the scope of instances of this class

	''' <summary>
	''' Passes a Nothing path, so the class-name check in the main constructor is skipped and the
	''' ManagementObject starts with no path.
	''' </summary>
	Public Sub New()
           '  Default constructor. Initialize the path and the scope, if provided.
           Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))

	End Sub 'New

	''' <summary>
	''' ConstructPath builds a path that names this class, so the main constructor's check passes on
	''' the first ClassName comparison without resolving the object.
	''' </summary>
	Public Sub New(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
           '  Initializes a new path, and sets the keys
           Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))

	End Sub 'New

	''' <summary>
	''' Same as the two-key constructor, but the object is bound in the given scope instead of a
	''' Nothing scope.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
           '  Initializes a new path, and sets the keys
           Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))

	End Sub 'New

	Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           '  Constructor that takes the path to a WMI object and a the getoptions 
           '  object used to fine tune the retrieve process.
           Me.New(CType(Nothing, ManagementScope), path, getOptions)
       End Sub 'New

	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
           '  Constructor that takes the path to a WMI object. 
           Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))

	End Sub 'New

	Public Sub New(ByVal path As ManagementPath)
           '  Constructor that takes the path to a WMI object. 
           Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))

	End Sub 'New

	''' <summary>
	''' The other constructors that take a path end up here, so the class check and the field setup
	''' exist in this one place.
	''' </summary>
	Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
           '  Constructor that takes the path to a WMI object along with user 
           '  defined options.
           MyBase.New()
           ' For example, a path naming Win32_SerialPort fails the ClassName comparison, so
           ' CheckIfProperClass resolves the object and checks its __CLASS and __DERIVATION; if
           ' neither matches, the exception is thrown before any field is assigned.
           If (Not (path Is Nothing)) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False) Then
               Throw New ArgumentException("Class name does not match.")
           End If
           PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
           ' The system properties and curObj both refer to the new object, so both views stay
           ' consistent.
           PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
           curObj = PrivateLateBoundObject

	End Sub 'New

	''' <summary>
	''' Adopts the caller's object as is; it passes if its __CLASS equals this class name or if its
	''' ancestor list contains it.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementObject)
           '  Special constructor for use when a factory is used to obtain an object
           MyBase.New()
           If (CheckIfProperClass(theObject) = True) Then
               PrivateLateBoundObject = theObject
               PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
               curObj = PrivateLateBoundObject
           Else
               Throw New ArgumentException("Class name does not match.")
           End If

	End Sub 'New

	''' <summary>
	''' Once the embedded flag is set, Scope and Path return Nothing, their setters do nothing, and
	''' CommitObject writes nothing.
	''' </summary>
	Public Sub New(ByVal theObject As ManagementBaseObject)
           '  Special constructor for use when a factory is used to obtain an object
           MyBase.New()
           If (CheckIfProperClass(theObject) = True) Then
               embeddedObj = theObject
               PrivateSystemProperties = New ManagementSystemProperties(theObject)
               curObj = embeddedObj
               isEmbedded = True
           Else
               Throw New ArgumentException("Class name does not match.")
           End If

	End Sub 'New

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property OriginatingNamespace() As String
           Get
               ' Returns a constant rather than reading __NAMESPACE from the wrapped object.
               Return "root\CimV2"
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property ManagementClassName() As String
           Get
               ' Starts from the class-name field and replaces it with the object's __CLASS only
               ' when curObj has a ClassPath and the value read is neither Nothing nor empty.
               Dim strRet As String = CreatedClassName
               If (Not (curObj) Is Nothing) Then
                   If Not (curObj.ClassPath Is Nothing) Then
                       strRet = CStr(curObj("__CLASS"))
                       If ((strRet Is Nothing) _
                                   OrElse (strRet = String.Empty)) Then
                           strRet = CreatedClassName
                       End If
                   End If
               End If
               Return strRet
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property SystemProperties() As ManagementSystemProperties
           Get
               Return PrivateSystemProperties
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property LateBoundObject() As ManagementBaseObject
           Get
               Return curObj
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Property Scope() As ManagementScope
           Get
               ' Embedded objects have no path or scope of their own, so Nothing is returned.
               If isEmbedded = False Then
                   Return PrivateLateBoundObject.Scope
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal Value As ManagementScope)
               ' For embedded objects the assignment is ignored without an error.
               If isEmbedded = False Then
                   PrivateLateBoundObject.Scope = Value
               End If
           End Set
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Property AutoCommit() As Boolean
           Get
               Return AutoCommitProp
           End Get
           Set(ByVal Value As Boolean)
               AutoCommitProp = Value
           End Set
       End Property

       <Browsable(True)> _
       Public Property Path() As ManagementPath
           Get
               If isEmbedded = False Then
                   Return PrivateLateBoundObject.Path
               Else
                   Return Nothing
               End If
           End Get
           Set(ByVal Value As ManagementPath)
               If isEmbedded = False Then
                   ' A path whose ClassName matches passes at once; any other path is resolved
                   ' through a new ManagementObject and checked against its __CLASS and
                   ' __DERIVATION.
                   If CheckIfProperClass(Nothing, Value, Nothing) = True Then
                       PrivateLateBoundObject.Path = Value
                   Else
                       Throw New ArgumentException("Class name does not match.")
                   End If
               End If
           End Set
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public Shared Property StaticScope() As ManagementScope
           Get
               ' Shared by every POTSModemToSerialPort in the program, so setting it changes the
               ' default scope for all later GetInstances and CreateInstance calls.
               Return statMgmtScope
           End Get
           Set(ByVal Value As ManagementScope)
               statMgmtScope = Value
           End Set
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsAccessStateNull() As Boolean
           Get
               ' This and the other Is…Null properties drive the ShouldSerialize methods, which
               ' the WMIValueTypeConverter uses to blank out missing values.
               If (curObj("AccessState") Is Nothing) Then
                   Return True
               End If
               Return False
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("The AccessState property indicates whether the controller is actively commanding or accessing the device (value=1) or not (value=2).  Also, the value, ""Unknown"" (0), can be defined. This information is necessary when a logical device can be commanded by, or accessed through, multiple controllers.")> _
       Public ReadOnly Property AccessState() As AccessStateValues
           Get
               ' A missing value returns Unknown (0), which cannot be told apart from a reported
               ' 0; IsAccessStateNull distinguishes the two. A reported 2 gives Inactive, and a
               ' number outside 0 to 2 gives an enum value with no named member.
               If (curObj("AccessState") Is Nothing) Then
                   Return CType(System.Convert.ToInt32(0), AccessStateValues)
               End If
               Return CType(System.Convert.ToInt32(curObj("AccessState")), AccessStateValues)
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Antecedent reference represents the serial port used by the modem.")> _
       Public ReadOnly Property Antecedent() As ManagementPath
           Get
               If (Not (curObj("Antecedent")) Is Nothing) Then
                   ' The reference is held as path text, so a new ManagementPath is parsed on each
                   ' read, and changing the returned path does not alter the wrapped object.
                   Return New ManagementPath(curObj("Antecedent").ToString())
               Else
                   Return Nothing
               End If
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Description("The Dependent reference represents the POTS modem using the serial port.")> _
       Public ReadOnly Property Dependent() As ManagementPath
           Get
               If (Not (curObj("Dependent")) Is Nothing) Then
                   Return New ManagementPath(curObj("Dependent").ToString())
               Else
                   Return Nothing
               End If
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsNegotiatedDataWidthNull() As Boolean
           Get
               If (curObj("NegotiatedDataWidth") Is Nothing) Then
                   Return True
               End If
               Return False
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("When several bus and/or connection data widths are possible, the NegotiatedDataWidth property defines the one in use between the devices.  Data width is specified in bits.  If data width is not negotiated, or if this information is not available/important to device management, the property should be set to 0.")> _
       Public ReadOnly Property NegotiatedDataWidth() As UInteger
           Get
               ' A missing width returns 0, the same as a reported width of 0;
               ' IsNegotiatedDataWidthNull tells them apart.
               If (curObj("NegotiatedDataWidth") Is Nothing) Then
                   Return System.Convert.ToUInt32(0)
               End If
               ' DirectCast unboxes, so the stored value must already be a UInteger; a boxed value
               ' of any other numeric type throws InvalidCastException.
               Return DirectCast(curObj("NegotiatedDataWidth"), UInteger)
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsNegotiatedSpeedNull() As Boolean
           Get
               If (curObj("NegotiatedSpeed") Is Nothing) Then
                   Return True
               End If
               Return False
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("When several bus and/or connection speeds are possible, the NegotiatedSpeed property defines the one in use between the devices.  Speed is specified in bits per second.  If connection or bus speeds are not negotiated, or if this information is not available/important to device management, the property should be set to 0.")> _
       Public ReadOnly Property NegotiatedSpeed() As ULong
           Get
               ' A missing speed returns 0; IsNegotiatedSpeedNull tells this apart from a reported
               ' 0.
               If (curObj("NegotiatedSpeed") Is Nothing) Then
                   Return System.Convert.ToUInt64(0)
               End If
               ' Unboxes directly, so the stored value must be a boxed ULong.
               Return DirectCast(curObj("NegotiatedSpeed"), ULong)
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsNumberOfHardResetsNull() As Boolean
           Get
               If (curObj("NumberOfHardResets") Is Nothing) Then
                   Return True
               End If
               Return False
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Number of hard resets issued by the controller. A hard reset returns the device to its initialization or 'boot-up' state. All internal device state information and data are lost.")> _
       Public ReadOnly Property NumberOfHardResets() As UInteger
           Get
               ' A missing count returns 0; IsNumberOfHardResetsNull tells this apart from a
               ' reported 0.
               If (curObj("NumberOfHardResets") Is Nothing) Then
                   Return System.Convert.ToUInt32(0)
               End If
               Return DirectCast(curObj("NumberOfHardResets"), UInteger)
           End Get
       End Property

       <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsNumberOfSoftResetsNull() As Boolean
           Get
               If (curObj("NumberOfSoftResets") Is Nothing) Then
                   Return True
               End If
               Return False
           End Get
       End Property

       <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), Description("Number of soft resets issued by the controller. A soft reset does not completely clear current device state and/or data. Exact semantics are dependent on the device, and on the protocols and mechanisms used to communicate to it.")> _
       Public ReadOnly Property NumberOfSoftResets() As UInteger
           Get
               ' A missing count returns 0; IsNumberOfSoftResetsNull tells this apart from a
               ' reported 0.
               If (curObj("NumberOfSoftResets") Is Nothing) Then
                   Return System.Convert.ToUInt32(0)
               End If
               Return DirectCast(curObj("NumberOfSoftResets"), UInteger)
           End Get
       End Property

       ''' <summary>
       ''' AccessState casts the raw integer to this enum, so each member's number must match the
       ''' value stored in WMI.
       ''' </summary>
       Public Enum AccessStateValues
           Unknown = 0
           Active = 1
           Inactive = 2
       End Enum

	''' <summary>
	''' Tries the cheap ClassName comparison first and resolves the object only if that comparison
	''' fails or the path is Nothing.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
           If Not (path Is Nothing) Then
               If (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                   Return True
               End If
           End If
           ' Reached when the path is Nothing or names another class, for example a subclass; the
           ' new object is then judged by its own __CLASS and __DERIVATION.
           Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))

	End Function 'CheckIfProperClass


       Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
           ' Compares case-insensitively under the invariant culture, so
           ' "win32_potsmodemtoserialport" matches as well.
           If ((theObj Is Nothing) = False) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
               Return True
           Else
               ' __DERIVATION holds the ancestor class names, so an instance of a class derived
               ' from this one also passes.
               Dim parents As Array = CType(theObj("__DERIVATION"), Array)
               If ((parents Is Nothing) = False) Then
                   Dim count As Integer
                   ' Returns on the first ancestor name that matches; if none matches, the method
                   ' falls through and returns False.
                   For count = 0 To parents.Length - 1 Step count + 1
                       If (String.Compare(CType(parents.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                           Return True
                       End If
                   Next count
               End If
           End If
           Return False

       End Function 'CheckIfProperClass

       ''' <summary>
       ''' The component model finds ShouldSerialize… methods by name, so these private methods are
       ''' still reached through PropertyDescriptor.ShouldSerializeValue in
       ''' WMIValueTypeConverter.ConvertTo.
       ''' </summary>
       Private Function ShouldSerializeAccessState() As Boolean
           If (Me.IsAccessStateNull = False) Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeNegotiatedDataWidth() As Boolean
           If (Me.IsNegotiatedDataWidthNull = False) Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeNegotiatedSpeed() As Boolean
           If (Me.IsNegotiatedSpeedNull = False) Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeNumberOfHardResets() As Boolean
           If (Me.IsNumberOfHardResetsNull = False) Then
               Return True
           End If
           Return False
       End Function

       Private Function ShouldSerializeNumberOfSoftResets() As Boolean
           If (Me.IsNumberOfSoftResetsNull = False) Then
               Return True
           End If
           Return False
       End Function

       <Browsable(True)> _
       Public Sub CommitObject()
           ' Put writes the wrapped object's current values back to WMI; for embedded objects the
           ' call does nothing.
           If (isEmbedded = False) Then
               PrivateLateBoundObject.Put()
           End If
       End Sub

	''' <summary>
	''' For example, key paths A and D give
	''' "root\CimV2:Win32_POTSModemToSerialPort.Antecedent="A",Dependent="D"". Both keys must be
	''' non-Nothing, since ToString is called on each, and their text is inserted in double quotes
	''' with backslashes and quotes escaped.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath) As String
		Dim strPath As String
		strPath = "root\CimV2:Win32_POTSModemToSerialPort"
		' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
		' not doubled again; for example, a"b\c becomes a\"b\\c, whereas the reverse order would
		' give a\\"b\\c and end the quoted value early.
		strPath = String.Concat(strPath, (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		strPath = String.Concat(strPath, (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
		Return strPath
	End Function 'ConstructPath

       ''' <summary>
       ''' Every overload ends in one of two methods: the scope-and-options form enumerates the
       ''' class, and the scope-condition-properties form runs a query.
       ''' </summary>
       Public Shared Function GetInstances() As POTSModemToSerialPortCollection
           Return GetInstances(Nothing, CType(Nothing, EnumerationOptions))
       End Function

	Public Shared Function GetInstances(ByVal condition As String) As POTSModemToSerialPortCollection
           Return GetInstances(Nothing, condition, Nothing)

	End Function 'GetInstances

	Public Shared Function GetInstances(ByVal selectedProperties() As String) As POTSModemToSerialPortCollection
           Return GetInstances(Nothing, Nothing, selectedProperties)

	End Function 'GetInstances

	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As POTSModemToSerialPortCollection
           Return GetInstances(Nothing, condition, selectedProperties)

	End Function 'GetInstances

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As POTSModemToSerialPortCollection
           ' A scope is chosen in order: the caller's scope, then StaticScope, then a new scope on
           ' root\CimV2.
           If mgmtScope Is Nothing Then
               If statMgmtScope Is Nothing Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           Dim pathObj As ManagementPath = New ManagementPath()
           pathObj.ClassName = "Win32_POTSModemToSerialPort"
           pathObj.NamespacePath = "root\CimV2"
           ' Enumerates the instances of the class itself without any WHERE condition.
           Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
           If enumOptions Is Nothing Then
               ' Default options are built only when the caller passes none; EnsureLocatable asks
               ' WMI to return objects that carry their paths, so Path, CommitObject and Delete
               ' can address them. Options supplied by the caller are used unchanged.
               enumOptions = New EnumerationOptions()
               enumOptions.EnsureLocatable = True
           End If
           Return New POTSModemToSerialPortCollection(clsObject.GetInstances(enumOptions))
       End Function


       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As POTSModemToSerialPortCollection
           Return GetInstances(mgmtScope, condition, Nothing)

       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As POTSModemToSerialPortCollection
           Return GetInstances(mgmtScope, Nothing, selectedProperties)

       End Function

       Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As POTSModemToSerialPortCollection
           If mgmtScope Is Nothing Then
               If statMgmtScope Is Nothing Then
                   mgmtScope = New ManagementScope()
                   mgmtScope.Path.NamespacePath = "root\CimV2"
               Else
                   mgmtScope = statMgmtScope
               End If
           End If
           ' The condition becomes the query's WHERE clause and selectedProperties its property
           ' list; for example, the condition "NegotiatedSpeed > 0" returns only associations that
           ' report a positive speed. Properties left out of the list read as Nothing, so their
           ' getters return 0.
           Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_POTSModemToSerialPort", condition, selectedProperties))
           ' Unlike the enumeration overload, this one always uses fresh options, because it has
           ' no options parameter.
           Dim enumOptions As New EnumerationOptions()
           enumOptions.EnsureLocatable = True
           ObjectSearcher.Options = enumOptions
           Return New POTSModemToSerialPortCollection(ObjectSearcher.Get())

       End Function

       <Browsable(True)> _
       Public Shared Function CreateInstance() As POTSModemToSerialPort
           ' The scope comes from StaticScope, or else from a new scope on the namespace field.
           Dim mgmtScope As ManagementScope = Nothing
           If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope()
               mgmtScope.Path.NamespacePath = CreatedWmiNamespace
           Else
               mgmtScope = statMgmtScope
           End If
           Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
           Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, CType(Nothing, ObjectGetOptions))
           ' The new instance exists only in memory and passes the constructor's __CLASS check;
           ' nothing is stored in WMI until CommitObject calls Put.
           Return New POTSModemToSerialPort(tmpMgmtClass.CreateInstance())

       End Function

       <Browsable(True)> _
       Public Sub Delete()
           ' Removes the instance from WMI itself, not just this wrapper.
           PrivateLateBoundObject.Delete()

       End Sub

       ''' <summary>
       ''' Holds the raw query result and creates POTSModemToSerialPort wrappers only when items are
       ''' copied or enumerated.
       ''' </summary>
       Public Class POTSModemToSerialPortCollection
           Implements System.Collections.ICollection

           Private ObjectCollection As ManagementObjectCollection

           Public Sub New(ByVal objCollection As ManagementObjectCollection)
               ObjectCollection = objCollection

           End Sub

           Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
               Get
                   Return ObjectCollection.Count
               End Get
           End Property

           Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
               Get
                   Return ObjectCollection.IsSynchronized
               End Get
           End Property

           Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
               Get
                   ' Returns the wrapper itself rather than the underlying collection's sync root,
                   ' so callers that lock on SyncRoot lock this object.
                   Return Me

               End Get
           End Property

           Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
               ' Copies in two passes: first the raw ManagementObjects, then each slot is replaced
               ' by a wrapper. For example, with index 3 and two items, slots 3 and 4 end up
               ' holding wrappers, so the array's element type must accept both ManagementObject
               ' and POTSModemToSerialPort, such as Object.
               ObjectCollection.CopyTo(array, index)
               Dim i As Integer
               For i = index To index + ObjectCollection.Count - 1 Step 1
                   array.SetValue(New POTSModemToSerialPort(CType(array.GetValue(i), ManagementObject)), i)
               Next i
           End Sub


           Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
               ' Each enumeration gets its own underlying enumerator, wrapped so that Current
               ' yields this class.
               Return New POTSModemToSerialPortEnumerator(ObjectCollection.GetEnumerator())

           End Function

           Public Class POTSModemToSerialPortEnumerator
               Implements System.Collections.IEnumerator

               Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

               Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                   ObjectEnumerator = objEnum

               End Sub

               Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                   Get
                       ' A new wrapper is built on every read, so two reads of Current give
                       ' distinct wrappers around the same ManagementObject.
                       Return New POTSModemToSerialPort(CType(ObjectEnumerator.Current, ManagementObject))
                   End Get
               End Property


               Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                   Return ObjectEnumerator.MoveNext()

               End Function


               Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                   ObjectEnumerator.Reset()

               End Sub
           End Class
       End Class


       ''' <summary>
       ''' Delegates every operation to the standard converter of the property's type; only
       ''' ConvertTo adds behavior of its own.
       ''' </summary>
       Public Class WMIValueTypeConverter
           Inherits TypeConverter

           Shadows baseConverter As TypeConverter

           ''' <summary>
           ''' The component model passes the property's type here, for example UInteger for
           ''' NegotiatedDataWidth or AccessStateValues for AccessState, so baseConverter is that
           ''' type's own converter.
           ''' </summary>
           Public Sub New(ByVal baseType As Type)
               MyBase.New()
               baseConverter = TypeDescriptor.GetConverter(baseType)
           End Sub

           Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
               Return baseConverter.CanConvertFrom(context, srcType)
           End Function

           Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
               Return baseConverter.CanConvertTo(context, destinationType)
           End Function

           Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                 ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
               Return baseConverter.ConvertFrom(context, culture, value)
           End Function

           Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
               Return baseConverter.CreateInstance(context, dictionary)
           End Function

           Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return baseConverter.GetCreateInstanceSupported(context)
           End Function

           Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
               Return baseConverter.GetProperties(context, value, attributeVar)
           End Function

           Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return baseConverter.GetPropertiesSupported(context)
           End Function

           Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
               Return baseConverter.GetStandardValues(context)
           End Function

           Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesExclusive(context)
           End Function

           Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
               Return baseConverter.GetStandardValuesSupported(context)
           End Function

           Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                 ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
               If Not context Is Nothing Then
                   ' ShouldSerializeValue reaches the matching ShouldSerialize… method, so a
                   ' missing WMI value shows as empty text instead of the 0 its getter returns;
                   ' the empty string is returned whatever destinationType was requested.
                   If context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False Then
                       Return ""
                   End If
               End If
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
       End Class

       ''' <summary>
       ''' ExpandableObjectConverter lets a property grid show these system properties as an
       ''' expandable node under SystemProperties.
       ''' </summary>
       <TypeConverter(GetType(ExpandableObjectConverter))> _
       Public Class ManagementSystemProperties
           ''' <summary>
           ''' Holds the same object as the owner's curObj, so the values read here are that
           ''' object's current system properties.
           ''' </summary>
           Private PrivateLateBoundObject As System.Management.ManagementBaseObject

           Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
               MyBase.New()
               PrivateLateBoundObject = ManagedObject

           End Sub

           <Browsable(True)> _
           Public ReadOnly Property GENUS() As Integer
               Get
                   ' Each getter indexes a WMI system property and casts it with CType, so a
                   ' Nothing value converts to the type's default instead of throwing.
                   Return CType(PrivateLateBoundObject("__GENUS"), Integer)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property [CLASS]() As String
               Get
                   Return CType(PrivateLateBoundObject("__CLASS"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property SUPERCLASS() As String
               Get
                   Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property DYNASTY() As String
               Get
                   Return CType(PrivateLateBoundObject("__DYNASTY"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property RELPATH() As String
               Get
                   Return CType(PrivateLateBoundObject("__RELPATH"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property PROPERTY_COUNT() As Integer
               Get
                   Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property DERIVATION() As String()
               Get
                   ' The ancestor-class list that CheckIfProperClass also scans when deciding
                   ' whether an object belongs to this class.
                   Return CType(PrivateLateBoundObject("__DERIVATION"), String())
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property SERVER() As String
               Get
                   Return CType(PrivateLateBoundObject("__SERVER"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property [NAMESPACE]() As String
               Get
                   Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
               End Get
           End Property

           <Browsable(True)> _
           Public ReadOnly Property PATH() As String
               Get
                   ' The object's full WMI path as text, as opposed to RELPATH, which is the path
                   ' relative to its namespace.
                   Return CType(PrivateLateBoundObject("__PATH"), String)
               End Get
           End Property
       End Class
   End Class
