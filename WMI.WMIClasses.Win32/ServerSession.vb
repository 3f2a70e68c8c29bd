' Wraps instances of the WMI class Win32_ServerSession in the root\CimV2 namespace as a
' designer-browsable component with typed, read-only properties. A wrapper holds either a bound
' ManagementObject, built from a path, scope or existing object, or an embedded
' ManagementBaseObject. curObj points at whichever one is in use, and every property getter reads
' through it by WMI property name. Constructors given a path or object check its class name or
' derivation chain first. Shared GetInstances and CreateInstance pick a scope from the argument,
' then StaticScope, then a new root\CimV2 scope, and wrap results in ServerSessionCollection,
' whose enumerator builds one ServerSession per item; ToDateTime and ToDmtfDateTime convert DMTF
' datetime strings.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management

Public Class ServerSession
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Namespace used for the default scope that the shared factory methods build, and for the
    ''' class path that GetInstances enumerates.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    ''' <summary>
    ''' Class name queried by the shared methods, and the fallback value of ManagementClassName when
    ''' no object is present or it reports no class.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_ServerSession"
    ''' <summary>
    ''' Shared by every wrapper and every shared call; when set through StaticScope it replaces the
    ''' default root\CimV2 scope wherever a caller passes no scope.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    Private PrivateSystemProperties As ManagementSystemProperties
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; it holds an object that has no path of its
    ''' own.
    ''' </summary>
    Private embeddedObj As ManagementBaseObject = Nothing
    ''' <summary>
    ''' Whichever object backs this wrapper, bound or embedded; all typed property getters and
    ''' ManagementClassName read from it.
    ''' </summary>
    Private curObj As ManagementBaseObject


    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; Scope and Path then return Nothing,
    ''' their setters do nothing, and CommitObject skips Put.
    ''' </summary>
    Private isEmbedded As Boolean = False

    Public Sub New()
        ' With a null path the class check is skipped, so this yields a wrapper over a
        ' ManagementObject with no path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal keyComputerName As String, ByVal keyUserName As String)
        ' ConstructPath turns the two key values into a full object path under root\CimV2, so the
        ' class check in the main constructor takes its fast path on the class name.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyComputerName, keyUserName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyComputerName As String, ByVal keyUserName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyComputerName, keyUserName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' All path-based constructors end here, so the class check and the field setup below cover
    ''' each of them.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' The class check runs only when a path is given. Because curObj is still Nothing here,
        ' ManagementClassName returns CreatedClassName, so the path's class is compared with
        ' Win32_ServerSession.
        If ((Not (path) Is Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The same ManagementObject backs the typed properties, SystemProperties, Scope, Path,
        ' CommitObject and Delete.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Pointing curObj at the bound object is what makes every property getter read from it.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Chosen for ManagementObject arguments, such as those the collection enumerator supplies,
    ''' because VB prefers the more derived parameter type over the ManagementBaseObject overload.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        ' The object's __CLASS, or one of its __DERIVATION entries, must match; otherwise
        ' ArgumentException is thrown and no field is set.
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Used for objects without a path, such as embedded values. Such a wrapper can be read but has
    ''' no Scope or Path, and CommitObject does nothing for it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If

    End Sub

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the fixed namespace text whatever object backs the wrapper.
            Return "root\CimV2"
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from CreatedClassName, and reads __CLASS only when an object with a class
            ' path is present. An instance of a class derived from Win32_ServerSession therefore
            ' reports its own class name, and a null or empty __CLASS falls back to the default.
            Dim strRet As String = CreatedClassName
            If ((Not (curObj) Is Nothing) _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                strRet = CType(curObj("__CLASS"), String)
                If ((strRet Is Nothing) _
                            OrElse (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' The same ManagementSystemProperties instance built in the constructor, reading the
            ' system properties of the object passed there.
            Return PrivateSystemProperties
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object for embedded wrappers and the bound ManagementObject
            ' otherwise.
            Return curObj
        End Get
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned and the setter
            ' ignores assignments.
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = Value
            End If
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            AutoCommitProp = Value
        End Set
    End Property

    <BrowsableAttribute(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As System.Management.ManagementPath)
            ' A new path must name the right class. The check passes Nothing for scope and
            ' options, so a path whose class name does not match on its own is bound with a
            ' default scope to read its derivation.
            If (isEmbedded = False) Then
                If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <BrowsableAttribute(True)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this affects every later GetInstances and CreateInstance call that passes
            ' no scope, in all wrappers.
            Return ServerSession.statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            ServerSession.statMgmtScope = Value
        End Set
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsActiveTimeNull() As Boolean
        Get
            ' WMI gives Nothing for a property with no value; ShouldSerializeActiveTime uses this
            ' to hide such values in a property grid.
            If (curObj("ActiveTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), Description("The ActiveTime property indicates the number of seconds since this session was established."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ActiveTime() As UInt32
        Get
            ' A null value is reported as 0, so callers must check IsActiveTimeNull to tell a
            ' missing value from a real zero.
            If (curObj("ActiveTime") Is Nothing) Then
                Return 0

            Else

                Return CType(curObj("ActiveTime"), UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), Description("The Caption property is a short textual description (one-line string) of the object."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Caption() As String
        Get
            ' The string properties below do no null check; a missing value comes back as Nothing.
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    <BrowsableAttribute(True), Description("The ClientType property indicates the type of the connected client."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ClientType() As String
        Get
            Return CType(curObj("ClientType"), String)
        End Get
    End Property

    <BrowsableAttribute(True), Description("The ComputerName property indicates the name of the computer from which the session is established"), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ComputerName() As String
        Get
            Return CType(curObj("ComputerName"), String)
        End Get
    End Property

    <BrowsableAttribute(True), Description("The Description property provides a textual description of the object. "), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsIdleTimeNull() As Boolean
        Get
            If (curObj("IdleTime") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), Description("The IdleTime property indicates the number of seconds that the session has been idle."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IdleTime() As UInt32
        Get
            ' As with ActiveTime, null maps to 0 and IsIdleTimeNull tells the two apart.
            If (curObj("IdleTime") Is Nothing) Then
                Return 0

            Else

                Return CType(curObj("IdleTime"), UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' Present values are DMTF datetime strings converted to local time by ToDateTime,
            ' which throws ArgumentOutOfRangeException on a malformed string. A missing value
            ' gives Date.MinValue.
            If (Not (curObj("InstallDate")) Is Nothing) Then
                Return (ToDateTime(CType(curObj("InstallDate"), String)))
            Else
                Return Date.MinValue
            End If
        End Get
    End Property

    <BrowsableAttribute(True), Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsResourcesOpenedNull() As Boolean
        Get
            If (curObj("ResourcesOpened") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), Description("The ResourcesOpened property indicates the number of files, devices and pipes opened during this session."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ResourcesOpened() As UInt32
        Get
            ' Null maps to 0, so IsResourcesOpenedNull is the way to tell a missing count from a
            ' zero count.
            If (curObj("ResourcesOpened") Is Nothing) Then
                Return 0

            Else

                Return CType(curObj("ResourcesOpened"), UInt32)
            End If
        End Get
    End Property

    <BrowsableAttribute(False)> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsSessionTypeNull() As Boolean
        Get
            If (curObj("SessionType") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Backed by Long so the numeric value WMI returns converts straight to a member: 0, 1 or 2.
    ''' </summary>
    Public Enum SessionTypeValues As Long
        Guest = 0
        NoEncryption = 1
        Other = 2
    End Enum

    <ComponentModel.TypeConverter(GetType(WMIValueTypeConverter)), _
     BrowsableAttribute(True), Description("The SessionType property indicates how the session was opened. Only on Win NT."), _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SessionType() As SessionTypeValues
        Get
            If (curObj("SessionType") Is Nothing) Then
                ' A missing value becomes 0, which is the same as Guest, so callers must check
                ' IsSessionTypeNull to tell a missing value from a Guest session.
                Return CType(0, SessionTypeValues)
            Else
                ' The boxed number is converted through the enum's underlying type; no range check
                ' is made here, so a number other than 0 to 2 passes through unchanged.
                Return CType(curObj("SessionType"), SessionTypeValues)
            End If
        End Get
    End Property

    <BrowsableAttribute(True), Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    <BrowsableAttribute(True), Description("The TransportName property specifies the name of the transport that the client is using to communicate with the server"), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TransportName() As String
        Get
            Return CType(curObj("TransportName"), String)
        End Get
    End Property

    <BrowsableAttribute(True), Description("The UserName property indicates the name of the user that established the session."), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property UserName() As String
        Get
            Return CType(curObj("UserName"), String)
        End Get
    End Property

    ''' <summary>
    ''' The fast path compares the path's class name with ManagementClassName, ignoring case under
    ''' the invariant culture, so "win32_serversession" matches. Otherwise it binds a
    ''' ManagementObject from the same scope, path and options, and checks that object's class and
    ''' ancestry.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' Accepts the object when its __CLASS equals ManagementClassName ignoring case, or when any
    ''' entry in its __DERIVATION array (the names of its ancestor classes) does. An instance of a
    ''' subclass of Win32_ServerSession therefore passes.
    ''' </summary>
    Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"), Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim i As Integer = 0
                i = 0
                ' Walks every ancestor name and returns on the first case-insensitive match; if
                ' there is no match, or no derivation array, the result is False.
                Do While (i < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    i = (i + 1)
                Loop
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize&lt;Name&gt; methods by name; returning False for a
    ''' null value makes WMIValueTypeConverter.ConvertTo show an empty string instead of 0.
    ''' </summary>
    Private Function ShouldSerializeActiveTime() As Boolean
        If IsActiveTimeNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeIdleTime() As Boolean
        If IsIdleTimeNull = False Then
            Return True
        End If
        Return False
    End Function

    '*************************************************************
    ' Documentation
    '************************************************************
    'Syntax: Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
    '
    'Parameters:
    'dmtfDate - Input parameter. Typically, the value of a CIM_DateTime property or method parameter in DMTF format. 
    'Return value: A DateTime value equivalent to the datetime value (dmtfDate), converted to local time.
    'Function: The routine converts a datetime value in the DMTF datetime format to a DateTime type.
    '*************************************************************
    Public Overloads Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Every field starts from DateTime.MinValue (year 1, month 1, day 1, 00:00:00), and a
        ' field given as asterisks in the DMTF string keeps that default.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim resultDate As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty
        If dmtf Is Nothing Then
            Throw New ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException
        End If
        ' The DMTF layout is fixed at 25 characters: yyyymmddHHMMSS, a dot, six microsecond
        ' digits, a sign and three offset-minute digits. Any other length is rejected before any
        ' parsing.
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException
        End If
        Try
            ' Substring offsets follow that layout: 0 for the year, 4 month, 6 day, 8 hour, 10
            ' minute and 12 seconds, with the microseconds at 15, after the dot at 14.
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
            tempString = dmtf.Substring(15, 6)
            If ("******" <> tempString) Then
                ' Microseconds times 10 gives 100-nanosecond ticks; "123456" becomes 1,234,560
                ' ticks, that is 0.123456 seconds.
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Int32.Parse accepts a leading sign, so a field such as "-1" parses; this test
            ' rejects the negative values that result.
            If (((((((year < 0) OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            e = e
            Throw New ArgumentOutOfRangeException
        End Try
        ' Built outside the Try block; impossible values such as month 13 make the DateTime
        ' constructor throw ArgumentOutOfRangeException itself.
        initializer = New DateTime(year, month, day, hour, minute, second, 0)
        resultDate = initializer
        resultDate = resultDate.AddTicks(ticks)
        ' Offset of the machine's time zone at the parsed moment, so daylight saving at that date
        ' is included.
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(resultDate)
        Dim OffsetMins As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' The offset in ticks is converted to whole minutes so it can be compared with the
        ' string's minute offset.
        Dim UTCOffset As Long = CType(Math.Round((tickOffset.Ticks / TimeSpan.TicksPerMinute)), Long)
        tempString = dmtf.Substring(22, 3)
        ' The offset digits are tested as asterisks; when they are, the value is returned
        ' unadjusted, so it is taken as already local.
        If (tempString <> "***") Then
            ' Characters 21 to 24 include the sign, so "+060" parses as 60 and "-300" as -300.
            tempString = dmtf.Substring(21, 4)
            Try
                OffsetMins = Int32.Parse(tempString)
            Catch e As Exception
                e = e
                Throw New ArgumentOutOfRangeException
            End Try
            ' Shifts from the string's zone to the local one. With time 120000, offset +060 and a
            ' local offset of -300: -300 - 60 = -360 minutes, giving 06:00 local, which is the
            ' same instant as 11:00 UTC.
            OffsetToBeAdjusted = (UTCOffset - OffsetMins)
            resultDate = resultDate.AddMinutes(OffsetToBeAdjusted)
        End If
        Return resultDate
    End Function

    '*************************************************************
    ' Documentation
    '*************************************************************
    'Syntax: Public Shared Function ToDmtfDateTime(ByVal date As DateTime) As String
    '
    'Parameters:
    'date - Input parameter. A DateTime value representing the date and time to be converted. 
    'Return value: A string containing the datetime value (date) in DMTF format. 
    'Function: The routine converts a DateTime value (local time) to a string in the DMTF datetime format. 
    '*************************************************************
    Public Overloads Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String
        Dim OriginalDateTime As DateTime = [date]
        ' Local zone offset at the given date, used to write the sign and the three offset digits.
        Dim UTCOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType(Math.Round((UTCOffset.Ticks / TimeSpan.TicksPerMinute)), Long)
        Dim utcString As String = String.Empty
        ' Three digits cannot hold more than 999 minutes; in that case the date is converted to
        ' UTC and the offset is written as +000.
        If ((Math.Abs(OffsetMins)) > 999) Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            If (UTCOffset.Ticks >= 0) Then
                ' Positive or zero offsets are written with a plus sign and padded to three
                ' digits; 60 minutes gives "+060".
                utcString = String.Concat("+", (UTCOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"c))
            Else
                ' For negative offsets the minus sign is dropped from the text and added back in
                ' front of the padded digits: -60 becomes "60", then "060", then "-060".
                Dim strTemp As String = CType(OffsetMins, String)
                utcString = String.Concat("-", strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, "0"c))
            End If
        End If
        ' Each date and time field is left-padded with zeros to its fixed DMTF width, so year 987
        ' becomes "0987".
        dmtfDateTime = ([date].Year.ToString.PadLeft(4, "0"c) & [date].Month.ToString.PadLeft(2, "0"c))
        dmtfDateTime = ([dmtfDateTime] & [date].Day.ToString.PadLeft(2, "0"c))
        dmtfDateTime = ([dmtfDateTime] & [date].Hour.ToString.PadLeft(2, "0"c))
        dmtfDateTime = ([dmtfDateTime] & [date].Minute.ToString.PadLeft(2, "0"c))
        dmtfDateTime = ([dmtfDateTime] & [date].Second.ToString.PadLeft(2, "0"c))
        dmtfDateTime = ([dmtfDateTime] & ".")
        ' Copy of the date truncated to whole seconds; its tick difference from the date is the
        ' sub-second part.
        Dim dtTemp As New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks times 1000 divided by 10,000 ticks per millisecond gives microseconds: 1,234,567
        ' ticks becomes 1,234,567,000 \ 10,000 = 123,456.
        Dim microsec As Long = CType(Math.Round(((([date].Ticks - dtTemp.Ticks) * 1000) _
                        \ TimeSpan.TicksPerMillisecond)), Long)
        Dim strMicrosec As String = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        ' Padding keeps the microsecond field at six characters; 42 microseconds is written as
        ' "000042".
        dmtfDateTime = ([dmtfDateTime] & strMicrosec.PadLeft(6, "0"c))
        dmtfDateTime = ([dmtfDateTime] & utcString)
        [date] = OriginalDateTime
        Return dmtfDateTime
    End Function

    Private Function ShouldSerializeInstallDate() As Boolean
        If IsInstallDateNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeResourcesOpened() As Boolean
        If IsResourcesOpenedNull = False Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeSessionType() As Boolean
        If IsSessionTypeNull = False Then
            Return True
        End If
        Return False
    End Function

    <BrowsableAttribute(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes the object's current values back to WMI; embedded wrappers have no path
            ' to write to, so nothing happens for them.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Both keys must be non-null, since Replace is called on them. Backslashes are doubled before
    ''' quotes are escaped, so the quote escapes are not doubled again: computer "\\PC1" and user
    ''' "bob" give root\CimV2:Win32_ServerSession.ComputerName="\\\\PC1",UserName="bob".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyComputerName As String, ByVal keyUserName As String) As String
        Dim strPath As String = "root\CimV2:Win32_ServerSession"
        strPath = String.Concat(strPath, String.Concat(".ComputerName=", String.Concat("""", String.Concat(keyComputerName.Replace("\", "\\").Replace("""", "\"""), """"))))
        strPath = String.Concat(strPath, String.Concat(",UserName=", String.Concat("""", String.Concat(keyUserName.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    '*********************************************
    'Enumerate instances of the WMI class
    '*********************************************
    Overloads Public Shared Function GetInstances() As ServerSessionCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Overloads Public Shared Function GetInstances(ByVal condition As String) As ServerSessionCollection
        ' The condition is the WHERE part of a WQL query on Win32_ServerSession; Nothing selects
        ' every instance.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Overloads Public Shared Function GetInstances(ByVal selectedProperties() As String) As ServerSessionCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Overloads Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ServerSessionCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Scope order is the argument, then StaticScope, then a new scope on root\CimV2.
    ''' </summary>
    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As EnumerationOptions) As ServerSessionCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = CreatedClassName
        pathObj.NamespacePath = CreatedWmiNamespace
        ' Enumerates instances of the class itself instead of running a query.
        Dim clsObject As New ManagementClass(mgmtScope, pathObj, Nothing)
        If enumOptions Is Nothing Then
            enumOptions = New EnumerationOptions
            ' Default options ask WMI for locatable objects, so each returned object carries a
            ' full path and its wrapper can be committed or deleted.
            enumOptions.EnsureLocatable = True
        End If
        Return New ServerSessionCollection(clsObject.GetInstances(enumOptions))
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ServerSessionCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ServerSessionCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ServerSessionCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' Builds a WQL SELECT from the class name, the optional condition and the optional list of
        ' properties; properties left out of the list are not fetched.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ' These options replace the searcher's defaults on every call, so this overload has no way
        ' to pass other enumeration options.
        ObjectSearcher.Options = enumOptions
        Return New ServerSessionCollection(ObjectSearcher.Get)
    End Function

    '*********************************************
    'Return a new instance of the WMI class
    '*********************************************
    <BrowsableAttribute(True)> _
    Public Shared Function CreateInstance() As ServerSession
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' A path holding only the class name, resolved against whichever scope was picked above.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The ManagementClass produces a new instance that is not yet stored; it exists in WMI
        ' only after CommitObject calls Put.
        Return New ServerSession(tmpMgmtClass.CreateInstance)
    End Function

    <BrowsableAttribute(True)> _
    Public Sub Delete()
        ' Removes the WMI instance named by the bound object's path.
        PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' Wraps the WMI result collection and converts each ManagementObject to a ServerSession only
    ''' when it is copied out or enumerated.
    ''' </summary>
    Public Class ServerSessionCollection
        Implements ICollection


        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' The wrapper itself serves as the lock object, not the inner collection's
                ' SyncRoot.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Raw ManagementObjects are copied first and then replaced in place, so the target
            ' array must be able to hold both ManagementObject and ServerSession, such as an
            ' Object array.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' Rewraps exactly the slots just filled, from index to index + Count - 1.
            Do While (i < (index + ObjectCollection.Count))
                array.SetValue(New ServerSession(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        Public Overloads Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New ServerSessionEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class ServerSessionEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' A new ServerSession is built on every read of Current, so two reads of the
                    ' same position give distinct wrappers over one object.
                    Return New ServerSession(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext()
            End Function
            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub

        End Class
    End Class
    ''' <summary>
    ''' The component model passes the property's type to this constructor, and every member
    ''' forwards to that type's own converter. The exception is ConvertTo, which hides null WMI
    ''' values.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As Type)
            ' The converter for the underlying type (UInt32, Date or the enum) is looked up once
            ' and reused for every call.
            Me.baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function
        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If Not (context Is Nothing) Then
                ' When the property's ShouldSerialize method reports a null WMI value, an empty
                ' string is shown instead of the 0 or Date.MinValue the getter returns.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If

            ' Non-null values, and calls made without a context, are converted by the underlying
            ' type's converter.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    ''' <summary>
    ''' The expandable converter lets a property grid open this object and list the WMI system
    ''' properties (double-underscore names) of the object passed to the constructor.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' With Option Strict Off, converting Nothing to Integer yields 0, so a missing
                ' __GENUS reads as 0.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION holds the ancestor class names that CheckIfProperClass also walks.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <BrowsableAttribute(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

End Class
