' Wraps one WMI object of class Win32_UTCTime in root\CimV2 as a designer component, with a typed
' read-only property for each date and time field. Every constructor ends with curObj pointing at
' the backing object. That object is either a live ManagementObject bound to a path or a plain
' ManagementBaseObject marked as embedded. The field getters read through curObj, while Scope,
' Path, CommitObject and Delete act on the live object. Class checks compare the object's __CLASS,
' then its __DERIVATION list, with ManagementClassName, so derived classes are accepted. The
' nested converter and the ShouldSerialize functions make a property grid show empty text for
' fields that WMI reports as null.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections

Public Class UTCTime
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built in each constructor around the same object curObj refers to, so SystemProperties and
    ''' the field getters describe one instance.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the path-based and ManagementObject constructors and stays Nothing for an
    ''' embedded object, which is why Scope, Path and CommitObject test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    ''' <summary>
    ''' Holds the object given to the ManagementBaseObject constructor; curObj then aliases it.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The single object that every field getter, the Is*Null checks and ManagementClassName read;
    ''' it aliases either PrivateLateBoundObject or embeddedObj.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor; it makes Scope and Path return Nothing
    ''' and turns their setters and CommitObject into no-ops.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    ''' <summary>
    ''' Namespace used by CreateInstance when StaticScope is unset.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Class path for CreateInstance and the fallback name ManagementClassName returns when no
    ''' object or class name is available.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_UTCTime"
    
    ''' <summary>
    ''' Shared by every instance through StaticScope; only CreateInstance reads it.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Binds to the class's singleton instance path from ConstructPath on the default scope.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, New ManagementPath(ConstructPath), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope)
        Me.New(mgmtScope, New ManagementPath(ConstructPath), Nothing)
    End Sub
    
    Public Sub New(ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, New ManagementPath(ConstructPath), getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(mgmtScope, New ManagementPath(ConstructPath), getOptions)
    End Sub
    
    ''' <summary>
    ''' A caller-supplied path goes through the same class check in the main constructor as the
    ''' ConstructPath overloads.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' A Nothing path skips the class check and goes straight to creating the ManagementObject.
        If (Not (path) Is Nothing) Then
            ' curObj is still Nothing here, so ManagementClassName falls back to Win32_UTCTime.
            ' The ConstructPath path "root\CimV2:Win32_UTCTime=@" has ClassName Win32_UTCTime and
            ' matches on the name alone. Any other class name makes CheckIfProperClass inspect a
            ' temporary ManagementObject built from the same arguments.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' curObj is assigned only after the check, so ManagementClassName kept its fallback value
        ' while the check ran.
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Accepts a live object whose class, or one of its ancestors, matches. The object is stored by
    ''' reference, so this wrapper and the caller share it.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Picked only when the argument's static type is ManagementBaseObject. A ManagementObject
    ''' argument resolves to the overload above, so embedded wrappers come from objects such as
    ''' property values of other WMI objects.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        ' The check runs before any field is set; a mismatch throws ArgumentException, and the
        ' component never gets a backing object.
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Returns a fixed literal instead of reading the object, so it stays root\CimV2 even when
    ''' Scope or Path point elsewhere.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    ''' <summary>
    ''' Prefers the backing object's own __CLASS, so a wrapped derived class reports its own name.
    ''' No object, no class path, or an empty or missing __CLASS all give Win32_UTCTime. Because the
    ''' class checks compare against this value, after construction they test against the current
    ''' object's class, not the fixed name.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = ((CType(curObj("__CLASS"),String)))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    ''' <summary>
    ''' Returns curObj, so an embedded wrapper hands out the embedded object rather than the Nothing
    ''' PrivateLateBoundObject.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    ''' <summary>
    ''' An embedded wrapper has no scope: the getter returns Nothing and the setter discards the
    ''' value without error.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    ''' <summary>
    ''' An embedded wrapper reports no path and ignores assignments. A live wrapper checks the new
    ''' path with no scope or options before storing it. A class name other than ManagementClassName
    ''' makes the check bind that path on the default scope to read its derivation.
    ''' </summary>
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Changing this affects only later CreateInstance calls; existing wrappers and the
    ''' constructors never read it.
    ''' </summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    ''' <summary>
    ''' True when WMI holds no Day value. Day then returns 0, so callers test this to tell a missing
    ''' value from a real one.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDayNull() As Boolean
        Get
            If curObj("Day") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current matching day (1-31)")>  _
    Public ReadOnly Property Day() As UInt32
        Get
            ' A null value is reported as 0 rather than throwing on the unboxing below.
            If curObj("Day") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Day"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Needed because DayOfWeek returns 0 for both Sunday and a null value.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsDayOfWeekNull() As Boolean
        Get
            If curObj("DayOfWeek") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current matching day of the current week (0-6, Sunday being 0)")>  _
    Public ReadOnly Property DayOfWeek() As UInt32
        Get
            If curObj("DayOfWeek") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("DayOfWeek"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Hour returns 0 for both midnight and a null value; only this flag separates them.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsHourNull() As Boolean
        Get
            If curObj("Hour") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current hour of the current day (0-23)")>  _
    Public ReadOnly Property Hour() As UInt32
        Get
            ' Same null-to-0 rule as Day, so an hour of 0 is ambiguous without IsHourNull.
            If curObj("Hour") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Hour"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Null test behind ShouldSerializeMilliseconds and the empty grid display.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMillisecondsNull() As Boolean
        Get
            If curObj("Milliseconds") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("(currently not used)")>  _
    Public ReadOnly Property Milliseconds() As UInt32
        Get
            If curObj("Milliseconds") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Milliseconds"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Minute 0 and a null Minute both read as 0; this flag tells them apart.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMinuteNull() As Boolean
        Get
            If curObj("Minute") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current minute (0-59)")>  _
    Public ReadOnly Property Minute() As UInt32
        Get
            If curObj("Minute") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Minute"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Month values run 1-12, so a 0 from Month means null here, but this flag is the explicit
    ''' test.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsMonthNull() As Boolean
        Get
            If curObj("Month") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current matching month (1-12)")>  _
    Public ReadOnly Property Month() As UInt32
        Get
            If curObj("Month") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Month"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Null test behind ShouldSerializeQuarter.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsQuarterNull() As Boolean
        Get
            If curObj("Quarter") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current quarter of the current year (1-4)")>  _
    Public ReadOnly Property Quarter() As UInt32
        Get
            If curObj("Quarter") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Quarter"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Second 0 and a null Second are indistinguishable without this flag.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsSecondNull() As Boolean
        Get
            If curObj("Second") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current second of the current minute (0-59)")>  _
    Public ReadOnly Property Second() As UInt32
        Get
            If curObj("Second") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Second"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Null test behind ShouldSerializeWeekInMonth.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsWeekInMonthNull() As Boolean
        Get
            If curObj("WeekInMonth") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current week in the current month (1-6)")>  _
    Public ReadOnly Property WeekInMonth() As UInt32
        Get
            If curObj("WeekInMonth") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("WeekInMonth"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Null test behind ShouldSerializeYear and the empty grid display for Year.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property IsYearNull() As Boolean
        Get
            If curObj("Year") Is Nothing Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     Description("The current matching year (4 digits)")>  _
    Public ReadOnly Property Year() As UInt32
        Get
            ' Year is read on each access from curObj, so values change only when the backing
            ' object does.
            If curObj("Year") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("Year"),UInt32)
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The name test ignores case and culture, so "win32_utctime" matches. Any other name falls
    ''' through to building a ManagementObject from the same arguments, which is read through WMI by
    ''' the object overload.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Passes on a matching __CLASS. Otherwise it walks __DERIVATION, the object's list of ancestor
    ''' classes, so derived instances are accepted. Example: __CLASS "MyTime" with __DERIVATION
    ''' {"Win32_UTCTime", "X"} fails the first test and returns True at index 0.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' A missing derivation list means no ancestor can match, and the result is False.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                For count = 0 To parentClasses.Length - 1
                    If (String.Compare(CType(parentClasses.GetValue(count), String), ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Found by the designer through the ShouldSerialize&lt;Property&gt; naming pattern, even
    ''' though it is private. False for a null Day makes WMIValueTypeConverter.ConvertTo show empty
    ''' text instead of the getter's 0.
    ''' </summary>
    Private Function ShouldSerializeDay() As Boolean
        If (IsDayNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Lets a null DayOfWeek display as empty text rather than 0, which would read as Sunday.
    ''' </summary>
    Private Function ShouldSerializeDayOfWeek() As Boolean
        If (IsDayOfWeekNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Lets a null Hour display as empty text rather than midnight.
    ''' </summary>
    Private Function ShouldSerializeHour() As Boolean
        If (IsHourNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Milliseconds.
    ''' </summary>
    Private Function ShouldSerializeMilliseconds() As Boolean
        If (IsMillisecondsNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Minute.
    ''' </summary>
    Private Function ShouldSerializeMinute() As Boolean
        If (IsMinuteNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Month.
    ''' </summary>
    Private Function ShouldSerializeMonth() As Boolean
        If (IsMonthNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Quarter.
    ''' </summary>
    Private Function ShouldSerializeQuarter() As Boolean
        If (IsQuarterNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Second.
    ''' </summary>
    Private Function ShouldSerializeSecond() As Boolean
        If (IsSecondNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for WeekInMonth.
    ''' </summary>
    Private Function ShouldSerializeWeekInMonth() As Boolean
        If (IsWeekInMonthNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    ''' <summary>
    ''' Same null-to-empty display rule for Year.
    ''' </summary>
    Private Function ShouldSerializeYear() As Boolean
        If (IsYearNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI at its path. An embedded object has no path of
        ' its own, so nothing is sent.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Shared Function ConstructPath() As String
        ' The "=@" key form addresses the single instance of a singleton WMI class.
        Return "root\CimV2:Win32_UTCTime=@"
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As UTCTime
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' A StaticScope set by the caller wins; otherwise a new scope on root\CimV2 is used.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance builds a new, unsaved instance from the class definition.
        ' Its result is typed ManagementObject, so the live-object constructor is chosen, and
        ' CommitObject is needed to store the instance.
        Return New UTCTime(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance at the live object's current path from WMI.
        PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' TypeConverterAttribute passes the property's type to the constructor. Every member delegates
    ''' to that type's default converter, except ConvertTo, which blanks null values.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' For the UInt32 properties here, this resolves to the standard numeric converter.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        ''' <summary>
        ''' Parsing is left to the default converter, since no null handling is needed in that
        ''' direction.
        ''' </summary>
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        ''' <summary>
        ''' Sub-properties come from the default converter too, so numeric fields do not expand in
        ''' the grid.
        ''' </summary>
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As System.ComponentModel.PropertyDescriptorCollection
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
        
        ''' <summary>
        ''' With a context from the property grid, a False from the property's ShouldSerialize
        ''' method yields "" before the value is converted. Example: a null Hour has a getter value
        ''' of 0, ShouldSerializeHour returns False, and the grid shows empty text. Without a
        ''' context, as in direct calls, the 0 converts normally.
        ''' </summary>
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand this object to list the WMI system
    ''' properties one by one.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Whatever object the outer class passed in, live or embedded; every getter reads it again
        ''' on each access.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is unboxed to Integer on each read.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                ' Immediate parent class name, or Nothing at the root of a hierarchy.
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                ' Top-most ancestor class name.
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                ' Relative path, the class and key part without server and namespace.
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' __PROPERTY_COUNT counts the non-system properties.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Same ancestor list that CheckIfProperClass walks when __CLASS does not match.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                ' Machine the object came from.
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                ' Namespace the object came from, read from the object, unlike the fixed
                ' OriginatingNamespace.
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full path including server and namespace, read from the object rather than from
                ' the outer Path property.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
