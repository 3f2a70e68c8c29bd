Imports System.ComponentModel
Imports System.Management
Imports System.Globalization
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Reflection


''' <summary>
''' Wraps one Win32_ClassicCOMClass record from the root\CimV2 namespace. The record is held in
''' one of two forms: a bound ManagementObject that can be saved and deleted, or an embedded
''' ManagementBaseObject that can only be read. Every property getter reads from curObj,
''' whichever form it holds.
''' </summary>
Public Class ClassicCOMClass
    Inherits System.ComponentModel.Component

    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_ClassicCOMClass"

    'Private member variable to hold the ManagementSystemProperties object
    Private PrivateSystemProperties As ManagementSystemProperties

    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject

    'Flag to automatically commit changes.
    Private AutoCommitProp As Boolean = True

    'Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject

    'The current WMI object used
    Private curObj As ManagementBaseObject

    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean = False

    'Static scope (Namespace) object, to be used when the caller does not
    'specify one, shared (static) across all WMI classes.
    Private Shared statMgmtScope As ManagementScope = Nothing

    '''<summary>Creates a new Win32_ClassicCOMClass object based on a brand new
    ''' __Win32_ClassicCOMClass object.  To modify properies, call LateBoundObject.
    ''' Make appropriate calls to its Put method, then call InvokeBoundObject.
    ''' Then create a new Win32_ClassicCOMClass object based on the newly modified Win32_ClassicCOMClass.
    ''' That in essence is what this constructor does.</summary>
    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed key ComponentId.  Since WMI knows the keys for each class
    ''' there is no need for additional constructors.</summary>
    Public Sub New(ByVal keyComponentId As String)
        Me.New(Nothing, _
               New ManagementPath(ConstructPath(keyComponentId)), Nothing)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed key ComponentId.  Since WMI knows the keys for each class
    ''' there is no need for additional constructors.  This version allows
    ''' for the passing of the scope (namespace) at time of instantiation.</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyComponentId As String)
        Me.New(mgmtScope, _
               New ManagementPath(ConstructPath(keyComponentId)), Nothing)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed in ManagementPath and ObjectGetOptions objects.
    ''' This code will determine the key and will call the ManagementObject's
    ''' get method.  This is the combo call.</summary>
    Public Sub New(ByVal path As ManagementPath, _
                                ByVal getOptions As ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed in ManagementScope and ManagementPath objects.
    ''' This code will determine the key and will call the ManagementObject's
    ''' get method.  This is the combo call.</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, _
                                ByVal path As ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed in ManagementPath object.
    ''' This code will determine the key and will call the ManagementObject's
    ''' get method.  This is the combo call.</summary>
    Public Sub New(ByVal path As ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on the
    ''' passed in ManagementScope, ManagementPath, and ObjectGetOptions objects.
    ''' This code will determine the key and will call the ManagementObject's
    ''' get method.  This is the combo call.</summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, _
                                ByVal path As ManagementPath, _
                                ByVal getOptions As ObjectGetOptions)
        MyBase.New()

        'If this path is not null, check if the path is of the appropriate class.
        If ((Not path Is Nothing) AndAlso _
              (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            ' The check runs before PrivateLateBoundObject is assigned, so a mismatched path
            ' leaves no half-built wrapper.
            Throw New ArgumentException("Class name does not match.")
        End If

        ' A Nothing mgmtScope is passed straight to ManagementObject. Constructors never fall
        ' back to StaticScope; only GetInstances and CreateInstance do.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, _
                                                             path, _
                                                             getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        curObj = Me.PrivateLateBoundObject
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on an
    ''' existing ManagementObject object.  The ManagementObject must be
    ''' based on the appropriate WMI class.</summary>
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            curObj = Me.PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>Creates a new Win32_ClassicCOMClass object based on an
    ''' existing a ManagementBaseObject object.  The ManagementBaseObject must
    ''' be based on the appropriate WMI class and is considered an embedded
    ''' object.  This object type is used when a WMI object is returned as a
    ''' property from another object.</summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            ' Embedded instances get no PrivateLateBoundObject. Scope, Path and CommitObject
            ' check isEmbedded and do nothing for them.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    '''<summary>
    ''' Returns the namespace the class resides in
    ''' currently this is CIMV2
    '''</summary>
    <BrowsableAttribute(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String

        Get
            ' This is a fixed value and does not follow the Scope actually used by the object.
            Return "root\CimV2"
        End Get
    End Property

    '''<summary>
    ''' Returns the name of the WMI class which created this class
    '''</summary>
    <BrowsableAttribute(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String

        Get
            ' Falls back to the fixed class name when no object is held yet or __CLASS is
            ' empty. This is why the class checks can run during construction.
            If (curObj Is Nothing) = False Then
                If (curObj.ClassPath Is Nothing) = False Then
                    Dim strRet As String = CStr(curObj("__CLASS"))
                    If ((strRet Is Nothing) OrElse _
                    (strRet = String.Empty)) Then
                        Return ClassicCOMClass.CreatedClassName
                    Else
                        Return strRet
                    End If
                End If
            End If
            Return ClassicCOMClass.CreatedClassName
        End Get
    End Property

    '''<summary>ManagementSystemProperties object containing a pointer to Me</summary>
    <BrowsableAttribute(True), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    '''<summary>Underlying lateBound WMI object.</summary>
    <BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns the bound ManagementObject or, for embedded instances, the embedded
            ' ManagementBaseObject.
            Return Me.curObj
        End Get
    End Property

    '''<summary>The ManagementScope object (namespace) in which the underlying WMI
    ''' object resides. The set method works only for non-embedded instances.
    ''' </summary>
    <BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            End If
            Return Nothing
        End Get

        Set(ByVal value As ManagementScope)

            If (isEmbedded = False) Then
                ' Setting the scope is ignored for embedded instances, which have no bound
                ' object.
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    '''<summary>Flag to automatically commit changes.  Works only for non-embedded instances.
    ''' This flag it for internal use only. Do not use in your code.
    '''</summary>
    <BrowsableAttribute(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get

        Set(ByVal value As Boolean)
            Me.AutoCommitProp = value
        End Set
    End Property

    '''<summary>The ManagementPath object path of the underlying WMI object.
    ''' The set method works only for non-embedded instances.</summary>
    <BrowsableAttribute(True)> _
    Public Property Path() As ManagementPath
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            End If
            Return Nothing
        End Get

        Set(ByVal value As ManagementPath)
            If (isEmbedded = False) Then
                ' The new path is checked before it is assigned, so an ArgumentException
                ' leaves the old path in place. For embedded instances the assignment is
                ' silently ignored.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    '''<summary>The static ManagementScope object (namespace) to be used for all WMI class invocations
    ''' when the caller does not specify one.</summary>
    <BrowsableAttribute(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' This is shared by every ClassicCOMClass in the process. Changing it affects
            ' later GetInstances and CreateInstance calls made anywhere.
            Return statMgmtScope
        End Get

        Set(ByVal value As ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    '''<summary>
    ''' property: Caption
    ''' The Caption property is a short textual description (one-line string) of the object.
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The Caption property is a short textual description (one-line string) of the object."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True)> _
    Public ReadOnly Property Caption() As String

        Get
            Return CStr(Me.curObj("Caption"))
        End Get
    End Property

    '''<summary>
    ''' property: ComponentId
    ''' The ComponentId property contains the Globally Unique Identifier (GUID) of this COM class.
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The ComponentId property contains the Globally Unique Identifier (GUID) of this COM class."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True)> _
    Public ReadOnly Property ComponentId() As String

        Get
            Return CStr(Me.curObj("ComponentId"))
        End Get
    End Property

    '''<summary>
    ''' property: Description
    ''' The Description property provides a textual description of the object. 
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The Description property provides a textual description of the object. "), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True)> _
    Public ReadOnly Property Description() As String

        Get
            Return CStr(Me.curObj("Description"))
        End Get
    End Property

    '''<summary>
    ''' Indicates if the property has (null) value
    ''' type: boolean
    ''' access: read-only
    ''' </summary>
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(False)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean

        Get
            If (Not Me.curObj("InstallDate") Is Nothing) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    '''<summary>
    ''' property: InstallDate
    ''' The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True), _
    TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As DateTime

        Get
            ' A null InstallDate is reported as DateTime.MinValue. Use IsInstallDateNull to
            ' tell a missing value apart from a real date.
            If Not (Me.curObj("InstallDate") Is Nothing) Then
                ' The stored value is a DMTF string, so an unparseable value surfaces here as
                ' ArgumentOutOfRangeException from ToDateTime.
                Return ToDateTime(CStr(Me.curObj("InstallDate")))
            Else
                Return DateTime.MinValue
            End If
        End Get
    End Property

    '''<summary>
    ''' property: Name
    ''' The Name property contains the human-readable name for the COM class.
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The Name property contains the human-readable name for the COM class."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True)> _
    Public ReadOnly Property Name() As String

        Get
            Return CStr(Me.curObj("Name"))
        End Get
    End Property

    '''<summary>
    ''' property: Status
    ''' The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". "Pred Fail" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are "Error", "Starting", "Stopping" and "Service". The latter, "Service", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither "OK" nor in one of the other states.
    ''' type: string
    ''' access: read-only
    ''' </summary>
    <Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    BrowsableAttribute(True)> _
    Public ReadOnly Property Status() As String

        Get
            Return CStr(Me.curObj("Status"))
        End Get
    End Property

    '''<summary>
    ''' Method to check if the passed in object is of the proper class type.
    ''' This method is called when a constructor with a ManagementPath arg
    ''' is called..
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, _
                                       ByVal path As ManagementPath, _
                                       ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' The fast path compares the class name inside the path text and does not contact WMI.
        ' Only when it fails is a ManagementObject bound to the path, so its __CLASS and
        ' __DERIVATION can be read.
        If ((Not path Is Nothing) AndAlso _
            (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    '''<summary>
    ''' Method to check if the passed in object is of the proper class type.
    ''' This method is called when the constructor, which accepts a ManagementObject,
    ''' is invoked. This method can account for class heirarchies. So if you have
    ''' two WMI classes, MyClassChild deriving from MyClassBase, then you can pass
    ''' in a MyClassChild object to the MyClassBase Ctor.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        'Compare this with the current class name.
        If ((Not theObj Is Nothing) AndAlso _
            (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, _
                True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        End If
        'Get the array of derivations, and test each one.
        Dim ancestors As Array = CType(theObj("__DERIVATION"), Array)
        If (Not ancestors Is Nothing) Then
            Dim i As Int32 = 0
            For i = 0 To ancestors.Length - 1
                If (String.Compare(CStr(ancestors.GetValue(i)), _
                       Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                    Return True
                End If
            Next i
        End If
        'No match.
        Return False
    End Function

    '''<summary>
    ''' Utility function so consumers don't buy into the Value Qualifiers sub-class.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Int32 = initializer.Year
        Dim month As Int32 = initializer.Month
        Dim day As Int32 = initializer.Day
        Dim hour As Int32 = initializer.Hour
        Dim minute As Int32 = initializer.Minute
        Dim second As Int32 = initializer.Second
        Dim millisec As Int64 = 0
        Dim dmtf As String = dmtfDate
        Dim dtResult As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        ' A DMTF datetime is exactly 25 characters: yyyymmddHHMMSS.mmmmmmsUUU, for example
        ' "20040305140709.500000+060". Any other length is rejected before parsing starts.
        If ((dmtf Is Nothing) OrElse (dmtf.Length = 0) OrElse (dmtf.Length <> 25)) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' A field made only of asterisks is unspecified. It keeps its DateTime.MinValue
            ' default (year 1, month 1, day 1, time 0) instead of being parsed.
            tempString = dmtf.Substring(0, 4)
            If ("****" <> tempString) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If ("**" <> tempString) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If ("**" <> tempString) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If ("**" <> tempString) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If ("**" <> tempString) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If ("**" <> tempString) Then
                second = Int32.Parse(tempString)
            End If
            ' Characters 15 to 20 hold microseconds, and one microsecond is 10 ticks. For
            ' example, "500000" becomes 5000000 ticks, which is half a second.
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                millisec = (Int64.Parse(tempString) * 10)
            End If
            If ((year < 0) Or (month < 0) Or (day < 0) Or (hour < 0) Or (minute < 0) Or (minute < 0) Or (second < 0) Or (millisec < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch ex As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' Impossible calendar values such as month 13 or day 32 are rejected here by the
        ' DateTime constructor, also as ArgumentOutOfRangeException.
        dtResult = New DateTime(year, month, day, hour, minute, second, 0)
        dtResult = dtResult.AddTicks(millisec)
        ' The local UTC offset is taken for the parsed wall-clock time before any adjustment,
        ' so daylight saving follows that date.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dtResult)
        Dim UTCOffset As Int32 = 0
        Dim OffsetToBeAdjusted As Int64 = 0
        Dim OffsetMins As Int64 = (tickOffset.Ticks / TimeSpan.TicksPerMinute)
        ' Characters 22 to 24 hold the offset in minutes and character 21 holds its sign. When
        ' the digits are all asterisks, the time is left as written with no zone shift.
        tempString = dmtf.Substring(22, 3)
        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tempString)
            Catch ex As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' This shifts the time from the string's zone into local time. For example, with
            ' local offset +60 and a string offset of -300, 60 - (-300) = 360 minutes are
            ' added.
            OffsetToBeAdjusted = OffsetMins - UTCOffset
            dtResult = dtResult.AddMinutes(OffsetToBeAdjusted)
        End If
        Return dtResult
    End Function

    '''<summary>
    ''' Utility: to map a DateTime => DMTF datetime.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim utcString As String = String.Empty
        ' The offset written into the string is the local zone's offset for this date. The
        ' date is therefore treated as local time.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Int64 = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Int64)

        'We can't represent the timezone in DMTF format if
        'the offset from GMT is not in minutes or is greater
        'than 999 minutes.  In this case we will resort to
        'using a zero offset...
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' For example, an offset of +60 minutes becomes "+060".
                utcString = String.Concat("+", CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), String).PadLeft(3, "0"c))
            Else
                ' Substring(1) drops the minus sign from the number so that padding applies to
                ' the digits only. For example, -60 gives "60", then "060", then "-060".
                utcString = OffsetMins.ToString.Substring(1).PadLeft(3, "0"c)
                utcString = String.Concat("-", utcString)
            End If
        End If
        Dim tempString As String = System.Convert.ToString([date].Year)
        Dim dmtfDateTime As String = tempString.PadLeft(4, "0"c)
        tempString = System.Convert.ToString([date].Month)
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(2, "0"c))
        tempString = System.Convert.ToString([date].Day)
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(2, "0"c))
        tempString = System.Convert.ToString([date].Hour)
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(2, "0"c))
        tempString = System.Convert.ToString([date].Minute)
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(2, "0"c))
        tempString = System.Convert.ToString([date].Second)
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(2, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, ".")
        ' initializer is the same date truncated to whole seconds. The difference in ticks is
        ' the sub-second part.
        Dim initializer As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks * 1000 / TicksPerMillisecond is ticks / 10, which is microseconds. For
        ' example, 5000000 ticks gives 500000, written as ".500000". The integer division drops
        ' any remainder below a microsecond.
        Dim microsec As Int64 = (([date].Ticks - initializer.Ticks) * 1000 \ TimeSpan.TicksPerMillisecond)
        tempString = microsec.ToString
        ' At most six digits are kept so that the string stays at 25 characters and can be
        ' read back by ToDateTime.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If
        dmtfDateTime = String.Concat(dmtfDateTime, tempString.PadLeft(6, "0"c))
        dmtfDateTime = String.Concat(dmtfDateTime, utcString)
        Return dmtfDateTime
    End Function

    '''<summary>
    ''' Indicates whether the InstallDate property has a value to serialize.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    '''<summary>Commits the object's property values to the WMI repository.
    '''<remarks>Should not be called on embedded objects.</remarks></summary>
    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes every changed property back to WMI. Embedded objects cannot be saved
            ' and are skipped.
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    '''<summary>Constructs a ManagementPath path given the key value</summary>
    Private Overloads Shared Function ConstructPath(ByVal keyComponentId As String) As String
        Dim strPath As String = "root\CimV2:Win32_ClassicCOMClass"
        ' The key is placed between double quotes, with backslashes and quotes escaped, for
        ' example root\CimV2:Win32_ClassicCOMClass.ComponentId="{...}".
        strPath = String.Concat(strPath, ".ComponentId=", """", keyComponentId.Replace("\", "\\").Replace("""", "\"""), """")
        Return strPath
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances() As ClassicCOMClassCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String) As ClassicCOMClassCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As ClassicCOMClassCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ClassicCOMClassCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As ClassicCOMClassCollection
        ' Scope resolution order: the argument first, then StaticScope, then a new scope on
        ' the local root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath
        mgmtPath.ClassName = "Win32_ClassicCOMClass"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim mgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' A caller-supplied EnumerationOptions is used unchanged, including its
        ' EnsureLocatable setting.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            ' EnsureLocatable makes each returned object carry its full path. Without a path,
            ' CommitObject and Delete on the wrapped objects would have no target.
            enumOptions.EnsureLocatable = True
        End If

        Return New ClassicCOMClassCollection(mgmtClass.GetInstances(enumOptions))
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As ClassicCOMClassCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As ClassicCOMClassCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    '''<summary>Static method to obtain a collection of instances of the class.</summary>
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ClassicCOMClassCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE clause and selectedProperties the column list of the WQL
        ' query. Nothing for either means all instances and all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ClassicCOMClass", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions

        Return New ClassicCOMClassCollection(ObjectSearcher.Get())
    End Function

    '''<summary>Static method to create a new instance of the class.</summary>
    <BrowsableAttribute(True)> _
    Public Overloads Shared Function CreateInstance() As ClassicCOMClass
        ' Uses StaticScope if set, otherwise a new scope on CreatedWmiNamespace.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject is called. It passes the
        ' class check because its __CLASS is Win32_ClassicCOMClass.
        Return New ClassicCOMClass(tmpMgmtClass.CreateInstance())
    End Function

    '''<summary>Delete this WMI object from the WMI repository.</summary>
    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the record from WMI. This relies on the object having a path, such as one
        ' returned by GetInstances or built from a key.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    '''<summary>Enumerator implementation to enable instances of the class to be used in FOREACH loops in VB.</summary>
    Public Class ClassicCOMClassCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Int32 Implements System.Collections.ICollection.Count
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
                ' Locks on this wrapper rather than on the inner collection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Int32) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first, then each slot is replaced in place
            ' with a ClassicCOMClass wrapper.
            ObjectCollection.CopyTo(array, index)
            Dim i As Int32
            For i = index To index + ObjectCollection.Count - 1
                ' Each element goes through the ManagementObject constructor, so an element of
                ' another class throws ArgumentException.
                array.SetValue(New ClassicCOMClass(CType(array.GetValue(i), ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New ClassicCOMClassEnumerator(ObjectCollection.GetEnumerator())
        End Function

        '''<summary>Enumerator implementation for enumerating instances of the class.</summary>
        Public Class ClassicCOMClassEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current. Two reads return
                    ' distinct objects over the same ManagementObject.
                    Return New ClassicCOMClass(CType(ObjectEnumerator.Current, ManagementObject))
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

    '''<summary>A TypeConverter to handle null values for ValueType properties</summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        ''' <summary>
        ''' TypeDescriptor supplies the property's type, here DateTime, when the converter is
        ''' created through TypeConverterAttribute.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As Type) As Object
            ' Without a context no property is known, so the value is converted normally.
            If ((Not context Is Nothing) AndAlso (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance)))) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    '''<summary>Represents WMI system properties that are provided for every instance of every WMI class.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Int32
            Get
                Return PrivateLateBoundObject("__GENUS")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return PrivateLateBoundObject("__CLASS")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return PrivateLateBoundObject("__SUPERCLASS")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return PrivateLateBoundObject("__DYNASTY")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return PrivateLateBoundObject("__RELPATH")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Int32
            Get
                Return PrivateLateBoundObject("__PROPERTY_COUNT")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION holds the superclass names, nearest first, as used by
                ' CheckIfProperClass.
                Return PrivateLateBoundObject("__DERIVATION")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return PrivateLateBoundObject("__SERVER")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return PrivateLateBoundObject("__NAMESPACE")
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return PrivateLateBoundObject("__PATH")
            End Get
        End Property

    End Class
End Class
