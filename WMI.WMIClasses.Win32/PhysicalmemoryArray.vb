Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization
Imports System.Reflection

''' <summary>
''' Wraps one WMI object of this class, either bound to a path or embedded. Property getters
''' read curObj directly, and null WMI values come back as defaults.
''' </summary>
Public Class PhysicalmemoryArray
    Inherits System.ComponentModel.Component

    '================================
    ' Managed Properties; collection;
    ' and Enumerator implementation  
    '================================
    Private PrivateSystemProperties As ManagementSystemProperties
    Private PrivateLateBoundObject As System.Management.ManagementObject
    Private AutoCommitProp As Boolean = True
    Private embeddedObj As System.Management.ManagementBaseObject
    Private curObj As System.Management.ManagementBaseObject
    Private isEmbedded As Boolean = False

    'The collection of instances of this class
    Public Class PhysicalmemoryArrayCollection
        Implements ICollection

        Private objCollection As ManagementObjectCollection
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            Me.objCollection = objCollection
        End Sub 'New

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return objCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return objCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper itself, not the SyncRoot of the inner
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first, then each copied element is replaced
            ' by a wrapper. The array's element type must therefore accept both
            ' ManagementObject and PhysicalmemoryArray, for example Object().
            objCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + objCollection.Count))
                array.SetValue(New PhysicalmemoryArray(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub 'CopyTo

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            ' Each element is wrapped lazily as it is enumerated, not when the collection is
            ' created.
            Return New PhysicalmemoryArrayEnumerator(objCollection.GetEnumerator())
        End Function 'GetEnumerator

        'The enumerator object for this class
        Public Class PhysicalmemoryArrayEnumerator
            Implements System.Collections.IEnumerator

            Private objEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                Me.objEnumerator = objEnum
            End Sub 'New

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current, so two reads return
                    ' distinct objects over the same ManagementObject. A result whose class
                    ' does not match throws ArgumentException here.
                    Return New PhysicalmemoryArray(CType(objEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return objEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                objEnumerator.Reset()
            End Sub

        End Class
    End Class

    'TypeConverter to handle null values for ValueType
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            ' All other conversions are delegated to the default converter of the property's
            ' own type.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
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

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property's ShouldSerializeXxx method returns False, meaning the WMI
            ' value is null, an empty string is shown instead of the 0 or False the getter
            ' returns. This requires both context and context.PropertyDescriptor to be set.
            If Not (context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    'Embedded class to represent WMI system Properties.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        ''' <summary>
        ''' Reads go to the wrapped object on every access, so these values always reflect the
        ''' object's current state.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A missing or null __GENUS converts to 0 through CType.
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
                ' The ancestor class names, which CheckIfProperClass also reads to accept
                ' subclasses.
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
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

    '============================
    ' Private Shared Variables
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    Private Shared CreatedClassName As String = "Win32_PhysicalmemoryArray"

    'Variable to hold the objects used for scope
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    '==================================
    ' Multiple constructors. 
    ' Pulls Management Object out of the relevant WMI object 
    ' If necessary, retrieves the Wmi object 

    Public Sub New()
        Me.New(Nothing, Nothing, Nothing)
    End Sub 'New


    Public Sub New(ByVal keyTag As String)
        ' keyTag is placed between double quotes, with backslashes and quotes escaped, in the
        ' key Tag="…" of the object path.
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyTag)), Nothing)
    End Sub 'New


    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyTag As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyTag)), Nothing)
    End Sub 'New

    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub 'New

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub 'New

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub 'New

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' A null path skips the class check and yields a ManagementObject that is not yet
        ' bound to any instance.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj is the single source that every property getter reads. It is set either to
        ' PrivateLateBoundObject or to embeddedObj.
        curObj = PrivateLateBoundObject
    End Sub 'New

    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        ' A ManagementObject argument binds to this overload rather than the
        ' ManagementBaseObject one, so it stays non-embedded and can be saved and have methods
        ' invoked on it.
        If CheckIfProperClass(theObject) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub 'New

    ''' <summary>
    ''' Embedded objects have no path or scope. For them Scope and Path return Nothing, the
    ''' setters and CommitObject do nothing, and IsCompatible returns 0 without calling WMI.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub 'New

    ' Returns the WMI namespace of the class this component represents
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return CreatedWmiNamespace
        End Get
    End Property

    ' Returns the name of the WMI class this component represents
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Uses the live object's __CLASS so that an instance of a subclass reports its own
            ' class name. It falls back to CreatedClassName when there is no object, no class
            ' path or no class name.
            If (Not (curObj) Is Nothing) AndAlso (Not (curObj.ClassPath) Is Nothing) Then
                strRet = CType(curObj("__CLASS"), String)
                If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property

    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (isEmbedded = False) Then
                ' Embedded objects have no scope, so Nothing is returned and an assigned value
                ' is ignored.
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    <Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The class check runs with no scope and no options, not with this object's
                ' Scope. It throws before the path is changed, so a rejected path leaves the
                ' old one in place.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' StaticScope is shared by all instances. It is read only by GetInstances and
            ' CreateInstance when no scope is passed, and the constructors never fall back to
            ' it.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    ' Checks if the object at the given path is of the class this component represents
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' When the path already names this class (compared case-insensitively with the
        ' invariant culture), no WMI call is made. Otherwise the object at the path is bound
        ' and its __CLASS and __DERIVATION are read, which requires a WMI round trip.
        If (Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ' Checks if the given object is of the class this component represents or derives from it
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' During construction curObj is still Nothing, so ManagementClassName returns
        ' CreatedClassName. After construction it returns the bound object's own __CLASS, so
        ' the Path setter compares against that class instead.
        If (Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
            Return True
        Else
            ' __DERIVATION lists the ancestor classes. An object of a subclass passes when any
            ' ancestor matches this class name.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)

            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    If String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
                        Return True
                    End If
                    count = count + 1
                Loop
            End If
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Depth is serialized
    Private Function ShouldSerializeDepth() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsDepthNull = False) Then
            ' The designer finds these ShouldSerializeXxx methods by name through reflection,
            ' so each must match its property's name; renaming either one breaks the blank
            ' display of null values.
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Height is serialized
    Private Function ShouldSerializeHeight() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsHeightNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether HotSwappable is serialized
    Private Function ShouldSerializeHotSwappable() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsHotSwappableNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Converts a WMI (DMTF) date to a .NET Framework DateTime value
    Public Overloads Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime

        ' Any field written as asterisks keeps the matching part of DateTime.MinValue: year 1,
        ' month 1, day 1 and zero time. So a string that is all wildcards still parses.
        Dim initializer As DateTime = DateTime.MinValue
        Dim year As Integer = initializer.Year
        Dim month As Integer = initializer.Month
        Dim day As Integer = initializer.Day
        Dim hour As Integer = initializer.Hour
        Dim minute As Integer = initializer.Minute
        Dim second As Integer = initializer.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim dateTimeValue As DateTime = DateTime.MinValue
        Dim tempString As String = String.Empty


        ' A null, empty or wrong-length string raises ArgumentOutOfRangeException, not
        ' ArgumentNullException, so callers need only catch one exception type.
        If (dmtf Is Nothing) Then
            Throw New ArgumentOutOfRangeException()
        End If

        If (dmtf.Length = 0) Then
            Throw New ArgumentOutOfRangeException()
        End If

        ' A DMTF date is exactly 25 characters: yyyyMMddHHmmss, a '.' at position 14, six
        ' microsecond digits at 15–20, a sign at 21 and three offset-minute digits at 22–24.
        ' Any other length is rejected before parsing.
        If (dmtf.Length <> 25) Then
            Throw New ArgumentOutOfRangeException()
        End If

        Try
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

            ' Position 14 holds the '.', so the microseconds are read from characters 15 to 20
            ' and the separator is never checked.
            tempString = dmtf.Substring(15, 6)

            If ("******" <> tempString) Then
                ' TicksPerMillisecond / 1000 is 10 ticks per microsecond. For example,
                ' "123456" becomes 1,234,560 ticks, which are added after the DateTime is
                ' built.
                ticks = (Int64.Parse(tempString) * ((TimeSpan.TicksPerMillisecond / 1000)))
            End If

            If (year < 0) OrElse (month < 0) OrElse (day < 0) OrElse (hour < 0) OrElse (minute _
                        < 0) OrElse (minute < 0) OrElse (second < 0) OrElse (ticks < 0) Then
                Throw New ArgumentOutOfRangeException()
            End If
        Catch e As Exception
            e = e
            Throw New ArgumentOutOfRangeException()
        End Try

        ' A field that parses but is out of range, such as month 13 or second 60, is not
        ' caught above. The DateTime constructor throws ArgumentOutOfRangeException for it
        ' here.
        dateTimeValue = New DateTime(year, month, day, hour, minute, second, 0)
        dateTimeValue = dateTimeValue.AddTicks(ticks)
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(dateTimeValue)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' 600,000,000 ticks equal one minute (10,000,000 per second × 60). A local offset of
        ' +2 hours is 72,000,000,000 ticks, which gives 120 minutes.
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for wildcards. When they are not "***",
        ' characters 21–24 are parsed together so the sign is kept: "-300" parses to -300 and
        ' "+060" to 60.
        tempString = dmtf.Substring(22, 3)

        If (tempString <> "***") Then
            tempString = dmtf.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tempString)
            Catch e As Exception
                e = e
                Throw New ArgumentOutOfRangeException()
            End Try
            ' This moves the time from the string's offset to the machine's local offset. With
            ' a local offset of 120 and a string offset of +060, 60 minutes are added. The
            ' result is local wall-clock time. When the offset is "***", the time is returned
            ' as written, with no adjustment.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            dateTimeValue = dateTimeValue.AddMinutes(OffsetToBeAdjusted)
        End If

        Return dateTimeValue
    End Function

    ' Converts a .NET Framework DateTime value to a WMI (DMTF) date
    Public Overloads Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String = String.Empty
        Dim tempString As String = String.Empty
        Dim utcString As String = String.Empty
        Dim tickOffset As TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        ' Offset in minutes from the current time zone, using the same 600,000,000 ticks per
        ' minute as ToDateTime.
        Dim OffsetMins As Long = (tickOffset.Ticks / System.TimeSpan.TicksPerMinute)

        ' The DMTF offset field has only three digits. An offset beyond ±999 minutes cannot be
        ' written, so the date is converted to UTC and "+000" is used instead.
        If (Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime()
            utcString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A positive offset is written with a plus sign and padded to three digits: 60
                ' minutes gives "+060" and 330 minutes gives "+330".
                utcString = String.Concat("+", (tickOffset.Ticks / System.TimeSpan.TicksPerMinute).ToString().PadLeft(3, "0"c))
            Else
                tempString = OffsetMins.ToString()
                ' The minus sign is stripped from the text before padding and then put back in
                ' front. -60 gives "60", then "060", then "-060".
                utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"c))
            End If
        End If

        ' Every field is zero-padded to a fixed width, so the output is always 25 characters
        ' and can be read back by ToDateTime.
        dmtfDateTime = ([date].Year.ToString()).PadLeft(4, "0"c)
        dmtfDateTime = (dmtfDateTime + ([date].Month.ToString()).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ([date].Day.ToString()).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ([date].Hour.ToString()).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ([date].Minute.ToString()).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ([date].Second.ToString()).PadLeft(2, "0"c))
        dmtfDateTime = (dmtfDateTime + ".")
        ' Rebuilding the DateTime without its sub-second part lets the tick difference below
        ' hold only the fraction of a second.
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks × 1000 / TicksPerMillisecond gives microseconds. For example, 1,234,560 ticks
        ' gives 123456. The integer division drops any remainder below one microsecond.
        Dim dtMicrosec As Long = ((([date].Ticks - dtTemp.Ticks) _
                    * 1000) _
                    \ TimeSpan.TicksPerMillisecond)
        tempString = dtMicrosec.ToString()

        ' The field must be six characters wide, so a longer result keeps only its first six
        ' digits.
        If (tempString.Length > 6) Then
            tempString = tempString.Substring(0, 6)
        End If

        dmtfDateTime = (dmtfDateTime + tempString.PadLeft(6, "0"c))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function

    ' Called by the property browser to decide whether InstallDate is serialized
    Private Function ShouldSerializeInstallDate() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsInstallDateNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Location is serialized
    Private Function ShouldSerializeLocation() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsLocationNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether MaxCapacity is serialized
    Private Function ShouldSerializeMaxCapacity() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsMaxCapacityNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether MemoryDevices is serialized
    Private Function ShouldSerializeMemoryDevices() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsMemoryDevicesNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether MemoryErrorCorrection is serialized
    Private Function ShouldSerializeMemoryErrorCorrection() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsMemoryErrorCorrectionNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether PoweredOn is serialized
    Private Function ShouldSerializePoweredOn() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsPoweredOnNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Removable is serialized
    Private Function ShouldSerializeRemovable() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsRemovableNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Replaceable is serialized
    Private Function ShouldSerializeReplaceable() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsReplaceableNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Use is serialized
    Private Function ShouldSerializeUse() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsUseNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Weight is serialized
    Private Function ShouldSerializeWeight() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsWeightNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Called by the property browser to decide whether Width is serialized
    Private Function ShouldSerializeWidth() As Boolean
        ' make sure that if it is a NULL value then do not show
        If (IsWidthNull = False) Then
            Return True
        End If
        Return False
    End Function

    ' Saves the object to the WMI repository
    <Browsable(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put writes every property of the object to WMI. For an embedded object this call
            ' does nothing.
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Constructs a WMI object path from the key value
    Private Shared Function ConstructPath(ByVal keyTag As String) As String
        Dim strPath As String
        ' This namespace literal repeats CreatedWmiNamespace, and the two must stay equal for
        ' key-built paths to land where GetInstances and CreateInstance look.
        strPath = ("root\CimV2" + ":" + CreatedClassName)

        'Append the key part
        strPath = (strPath + (".Tag=" _
                        + ("""" + (keyTag.Replace("\", "\\").Replace("""", "\""") + """"))))
        Return strPath
    End Function


    ' Enumerates all instances of this class on the default machine with default options
    Overloads Public Shared Function GetInstances() As PhysicalmemoryArrayCollection
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function


    ' Enumerates the instances matching a WQL condition
    Overloads Public Shared Function GetInstances(ByVal condition As String) As PhysicalmemoryArrayCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function


    ' Enumerates the instances, returning only the selected properties
    Overloads Public Shared Function GetInstances(ByVal selectedProperties() As String) As PhysicalmemoryArrayCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function


    ' Enumerates the instances matching a WQL condition, returning only the selected properties
    Overloads Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PhysicalmemoryArrayCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function


    ' Enumerates the instances in the given scope with the given enumeration options
    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PhysicalmemoryArrayCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a new scope on
        ' root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath()
        pathObj.ClassName = CreatedClassName
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options passed by the caller are used as they are, and EnsureLocatable is set only
        ' on the default options. Without it, returned objects may lack a __PATH, which Put,
        ' Delete and method calls rely on.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        Return New PhysicalmemoryArrayCollection(clsObject.GetInstances(enumOptions))
    End Function

    ' Enumerates the instances in the given scope matching a WQL condition
    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PhysicalmemoryArrayCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    ' Enumerates the instances in the given scope, returning only the selected properties
    Overloads Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PhysicalmemoryArrayCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ' Enumerates the instances in the given scope matching a WQL condition, returning only the selected properties
    Public Overloads Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PhysicalmemoryArrayCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition is the text of a WQL WHERE clause without the keyword; Nothing selects
        ' every instance. When selectedProperties is given, properties left out read as null,
        ' so their getters return defaults and their IsXxxNull checks return True.
        Dim objectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(CreatedClassName, condition, selectedProperties))
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ' This overload always uses its own options with EnsureLocatable set; the caller
        ' cannot supply options.
        objectSearcher.Options = enumOptions
        Return New PhysicalmemoryArrayCollection(objectSearcher.Get)
    End Function

    ' Returns an empty instance of this class.
    ' The returned object is not committed in the WMI repository; call CommitObject to do this.
    <Browsable(True)> _
    Public Shared Function CreateInstance() As PhysicalmemoryArray
        'Local variables
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        Dim classPath As System.Management.ManagementPath = Nothing
        Dim tmpMgmtClass As System.Management.ManagementClass = Nothing
        If (statMgmtScope Is Nothing) Then

            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The class path holds only the class name, so the namespace comes from the scope
        ' chosen above.
        classPath = New System.Management.ManagementPath(CreatedClassName)
        'Get the class from which the new instance is created
        tmpMgmtClass = New System.Management.ManagementClass(mgmtScope, classPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the non-embedded
        ' constructor is used. The new instance exists only in memory until CommitObject
        ' writes it.
        Return New PhysicalmemoryArray(tmpMgmtClass.CreateInstance)
    End Function


    ' Deletes the WMI object from the WMI repository
    <Browsable(True)> _
    Public Sub Delete()
        PrivateLateBoundObject.Delete()
    End Sub

    ' Description         :The Caption property is a short textual description (one-line string) of the object.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(curObj("Caption"), String)
        End Get
    End Property

    ' Description         :CreationClassName indicates the name of the class or the subclass used 
    ' in the creation of an instance. When used with the other key properties of 
    ' this class, this property allows all instances of this class and its subclasses 
    ' to be uniquely identified.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("CreationClassName indicates the name of the class or the subclass used in the creation of an instance. When used with the other key properties of this class, this property allows all instances of this class and its subclasses to be uniquely identified.")> _
    Public ReadOnly Property CreationClassName() As String
        Get
            Return CType(curObj("CreationClassName"), String)
        End Get
    End Property


    ' Description         :The depth of the physical package in inches.
    ' Function to check if property is NULL: IsDepthNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsDepthNull() As Boolean
        Get
            If (curObj("Depth") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The depth of the physical package in inches.")> _
    Public ReadOnly Property Depth() As Single
        Get
            ' A null WMI value is returned as 0, the same as a stored 0. IsDepthNull
            ' distinguishes the two, and the converter then shows a blank.
            If (curObj("Depth") Is Nothing) Then
                Return CType(0, Single)
            End If
            Return CType(curObj("Depth"), Single)
        End Get
    End Property

    ' Description         :The Description property provides a textual description of the object. 
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(curObj("Description"), String)
        End Get
    End Property


    ' Description         :The height of the physical package in inches.
    ' Function to check if property is NULL: IsHeightNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHeightNull() As Boolean
        Get
            If (curObj("Height") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The height of the physical package in inches.")> _
    Public ReadOnly Property Height() As Single
        Get
            If (curObj("Height") Is Nothing) Then
                Return CType(0, Single)
            End If
            Return CType(curObj("Height"), Single)
        End Get
    End Property


    ' Description         :A physical package can be hot swapped if it is possible to replace
    ' the element with a physically different but equivalent one while the containing 
    ' package has power applied to it (i.e., is 'on').  For example, a disk drive 
    ' package inserted using SCA connectors is removable and can be hot swapped. 
    ' All packages that can be hot swapped are inherently removable and replaceable.
    ' Function to check if property is NULL: IsHotSwappableNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsHotSwappableNull() As Boolean
        Get
            If (curObj("HotSwappable") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("A physical package can be hot swapped if it is possible to replace the element with a physically different but equivalent one while the containing package has power applied to it (i.e., is 'on').  For example, a disk drive package inserted using SCA connectors is removable and can be hot swapped. All packages that can be hot swapped are inherently removable and replaceable.")> _
    Public ReadOnly Property HotSwappable() As Boolean
        Get
            If (curObj("HotSwappable") Is Nothing) Then
                ' CType(0, Boolean) is False, so a null reads the same as a stored False
                ' unless IsHotSwappableNull is checked.
                Return CType(0, Boolean)
            End If
            Return CType(curObj("HotSwappable"), Boolean)
        End Get
    End Property


    ' Description         :The InstallDate property is datetime value indicating when 
    ' the object was installed. A lack of a value does not indicate 
    ' that the object is not installed.
    ' Function to check if property is NULL: IsInstallDateNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            If (curObj("InstallDate") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As DateTime
        Get
            If (Not (curObj("InstallDate")) Is Nothing) Then
                ' The WMI string is parsed with ToDateTime, so a malformed value throws
                ' ArgumentOutOfRangeException from this getter. A null returns
                ' DateTime.MinValue.
                Return ToDateTime(CType(curObj("InstallDate"), String))
            End If
            Return DateTime.MinValue
        End Get
    End Property


    ' Description         :The Location property indicates the physical location of 
    ' the memory array.
    ' Function to check if property is NULL: IsLocationNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsLocationNull() As Boolean
        Get
            If (curObj("Location") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Location property indicates the physical location of the memory array.")> _
    Public ReadOnly Property Location() As LocationValues
        Get
            If (curObj("Location") Is Nothing) Then
                ' A null Location maps to Reserved (0), which cannot be told apart from a
                ' stored 0. Use IsLocationNull to distinguish them.
                Return CType(System.Convert.ToInt32(0), LocationValues)
            End If
            ' Any integer is cast to the enum without validation, so numbers outside the
            ' listed members come through as they are.
            Return CType(System.Convert.ToInt32(curObj("Location")), LocationValues)
        End Get
    End Property


    ' Description         :The name of the organization responsible for producing 
    ' the physical element. This may be the entity from whom the 
    ' element is purchased, but this is not necessarily true. 
    ' The latter information is contained in the Vendor property of 
    ' CIM_Product.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The name of the organization responsible for producing the physical element. This may be the entity from whom the element is purchased, but this is not necessarily true. The latter information is contained in the Vendor property of CIM_Product.")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(curObj("Manufacturer"), String)
        End Get
    End Property


    ' Description         :The MaxCapacity property indicates the maximum memory 
    ' size (in bytes) installable for this particular memory array. 
    ' If the size is unknown, the property is given a value of 0.
    ' Function to check if property is NULL: IsMaxCapacityNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMaxCapacityNull() As Boolean
        Get
            If (curObj("MaxCapacity") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The MaxCapacity property indicates the maximum memory size (in bytes) installable for this particular memory array. If the size is unknown, the property is given a value of 0.")> _
    Public ReadOnly Property MaxCapacity() As UInteger
        Get
            If (curObj("MaxCapacity") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            ' DirectCast performs no conversion, so the boxed value must already be exactly a
            ' UInteger. A null becomes 0, the same value the description gives for an unknown
            ' size; IsMaxCapacityNull tells them apart.
            Return DirectCast(curObj("MaxCapacity"), UInteger)
        End Get
    End Property


    ' Description         :The MemoryDevices property indicates the number of physical slots 
    ' or sockets available in this memory array.
    ' Function to check if property is NULL: IsMemoryDevicesNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMemoryDevicesNull() As Boolean
        Get
            If (curObj("MemoryDevices") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The MemoryDevices property indicates the number of physical slots or sockets available in this memory array.")> _
    Public ReadOnly Property MemoryDevices() As UInt16
        Get
            If (curObj("MemoryDevices") Is Nothing) Then
                Return System.Convert.ToUInt16(0)
            End If
            ' DirectCast requires the boxed value to be exactly a UInt16. A null becomes 0
            ' slots.
            Return DirectCast(curObj("MemoryDevices"), UInt16)
        End Get
    End Property


    ' Description         :The MemoryErrorCorrection property indicates the type 
    ' of error correction used by the memory array.
    ' Function to check if property is NULL: IsMemoryErrorCorrectionNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsMemoryErrorCorrectionNull() As Boolean
        Get
            If (curObj("MemoryErrorCorrection") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The MemoryErrorCorrection property indicates the type of error correction used by the memory array.")> _
    Public ReadOnly Property MemoryErrorCorrection() As MemoryErrorCorrectionValues
        Get
            If (curObj("MemoryErrorCorrection") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), MemoryErrorCorrectionValues)
            End If
            ' A null maps to Reserved (0). Check IsMemoryErrorCorrectionNull to tell a null
            ' from a stored 0.
            Return CType(System.Convert.ToInt32(curObj("MemoryErrorCorrection")), MemoryErrorCorrectionValues)
        End Get
    End Property


    ' Description         :The name by which the physical element is generally known.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The name by which the physical element is generally known.")> _
    Public ReadOnly Property Model() As String
        Get
            Return CType(curObj("Model"), String)
        End Get
    End Property

    ' Description         :The Name property defines the label by which the object is known. 
    ' When subclassed, the Name property can be overridden to be a Key 
    ' property.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(curObj("Name"), String)
        End Get
    End Property


    ' Description         :OtherIdentifyingInfo captures additional data, beyond asset tag information, 
    ' that could be used to identify a physical element. One example is bar code 
    ' data associated with an element that also has an asset tag. Note that if 
    ' only bar code data is available and is unique/able to be used as an element 
    ' key, this property would be NULL and the bar code data used as the class key, 
    ' in the tag property.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("OtherIdentifyingInfo captures additional data, beyond asset tag information, that could be used to identify a physical element. One example is bar code data associated with an element that also has an asset tag. Note that if only bar code data is available and is unique/able to be used as an element key, this property would be NULL and the bar code data used as the class key, in the tag property.")> _
    Public ReadOnly Property OtherIdentifyingInfo() As String
        Get
            Return CType(curObj("OtherIdentifyingInfo"), String)
        End Get
    End Property

    ' Description         :The part number assigned by the organization responsible 
    ' for producing or manufacturing the physical element.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The part number assigned by the organization responsible for producing or manufacturing the physical element.")> _
    Public ReadOnly Property PartNumber() As String
        Get
            Return CType(curObj("PartNumber"), String)
        End Get
    End Property


    ' Description         :Boolean indicating that the physical element is powered on (TRUE), 
    ' or is currently off (FALSE).
    ' Function to check if property is NULL: IsPoweredOnNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPoweredOnNull() As Boolean
        Get
            If (curObj("PoweredOn") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("Boolean indicating that the physical element is powered on (TRUE), or is currently off (FALSE).")> _
    Public ReadOnly Property PoweredOn() As Boolean
        Get
            If (curObj("PoweredOn") Is Nothing) Then
                Return CType(0, Boolean)
            End If
            Return CType(curObj("PoweredOn"), Boolean)
        End Get
    End Property


    ' Description         :A physical package is removable if it is designed to be taken 
    ' in and out of the physical container in which it is normally found, without 
    ' impairing the function of the overall packaging. A package can still be 
    ' removable if power must be 'off' in order to perform the removal. If power 
    ' can be 'on' and the package removed, then the element is removable and 
    ' can be hot swapped. For example, an extra battery in a laptop is removable, 
    ' as is a disk drive package inserted using SCA connectors. However, the latter 
    ' can be hot swapped.  A laptop's display is not removable, nor is a non-redundant 
    ' power supply.  Removing these components would impact the function of 
    ' the overall packaging or is impossible due to the tight integration of the 
    ' package.
    ' Function to check if property is NULL: IsRemovableNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRemovableNull() As Boolean
        Get
            If (curObj("Removable") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("A physical package is removable if it is designed to be taken in and out of the physical container in which it is normally found, without impairing the function of the overall packaging. A package can still be removable if power must be 'off' in order to perform the removal. If power can be 'on' and the package removed, then the element is removable and can be hot swapped. For example, an extra battery in a laptop is removable, as is a disk drive package inserted using SCA connectors. However, the latter can be hot swapped.  A laptop's display is not removable, nor is a non-redundant power supply.  Removing these components would impact the function of the overall packaging or is impossible due to the tight integration of the package.")> _
    Public ReadOnly Property Removable() As Boolean
        Get
            If (curObj("Removable") Is Nothing) Then
                Return CType(0, Boolean)
            End If
            Return CType(curObj("Removable"), Boolean)
        End Get
    End Property


    ' Description         :A physical package is replaceable  if it is possible to replace 
    ' (FRU or upgrade) the element with a physically different one.  For example, 
    ' some computer systems allow the main processor chip to be upgraded to one 
    ' of a higher clock rating. In this case, the processor is said to be replaceable . 
    ' Another example is a power supply package mounted on sliding rails. All 
    ' removable packages are inherently replaceable .
    ' Function to check if property is NULL: IsReplaceableNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsReplaceableNull() As Boolean
        Get
            If (curObj("Replaceable") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("A physical package is replaceable  if it is possible to replace (FRU or upgrade) the element with a physically different one.  For example, some computer systems allow the main processor chip to be upgraded to one of a higher clock rating. In this case, the processor is said to be replaceable . Another example is a power supply package mounted on sliding rails. All removable packages are inherently replaceable .")> _
    Public ReadOnly Property Replaceable() As Boolean
        Get
            If (curObj("Replaceable") Is Nothing) Then
                Return CType(0, Boolean)
            End If
            Return CType(curObj("Replaceable"), Boolean)
        End Get
    End Property


    ' Description         :A manufacturer-allocated number used to identify the 
    ' PhysicalElement.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("A manufacturer-allocated number used to identify the PhysicalElement.")> _
    Public ReadOnly Property SerialNumber() As String
        Get
            Return CType(curObj("SerialNumber"), String)
        End Get
    End Property

    ' Description         :The stock keeping unit number for this physical element.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The stock keeping unit number for this physical element.")> _
    Public ReadOnly Property SKU() As String
        Get
            Return CType(curObj("SKU"), String)
        End Get
    End Property


    ' Description         :The Status property is a string indicating the current status 
    ' of the object. Various operational and non-operational statuses can 
    ' be defined. Operational statuses are "OK", "Degraded" and "Pred Fail". 
    ' "Pred Fail" indicates that an element may be functioning properly but 
    ' predicting a failure in the near future. An example is a SMART-enabled 
    ' hard drive. Non-operational statuses can also be specified. These 
    ' are "Error", "Starting", "Stopping" and "Service". The latter, "Service", 
    ' could apply during mirror-resilvering of a disk, reload of a user permissions 
    ' list, or other administrative work. Not all such work is on-line, yet the 
    ' managed element is neither "OK" nor in one of the other states.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(curObj("Status"), String)
        End Get
    End Property

    '
    ' Description         :The Tag property contains a string that uniquely identifies the physical memory array.
    '
    '    Example: Physical Memory Array 1
    '
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Tag property contains a string that uniquely identifies the physical memory array." & vbLf & _
            "Example: Physical Memory Array 1")> _
    Public ReadOnly Property Tag() As String
        Get
            Return CType(curObj("Tag"), String)
        End Get
    End Property


    ' Description         :The Use property indicates how the memory is used in the computer 
    ' system.
    ' Function to check if property is NULL: IsUseNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsUseNull() As Boolean
        Get
            If (curObj("Use") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The Use property indicates how the memory is used in the computer system.")> _
    Public ReadOnly Property Use() As UseValues
        Get
            If (curObj("Use") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0), UseValues)
            End If
            ' A null maps to Reserved (0). Check IsUseNull to tell a null from a stored 0.
            Return CType(System.Convert.ToInt32(curObj("Use")), UseValues)
        End Get
    End Property


    ' Description         :A string indicating the version of the physical element.
    <Browsable(True), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("A string indicating the version of the physical element.")> _
    Public ReadOnly Property Version() As String
        Get
            Return CType(curObj("Version"), String)
        End Get
    End Property


    ' Description         :The weight of the physical package in pounds.
    ' Function to check if property is NULL: IsWeightNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsWeightNull() As Boolean
        Get
            If (curObj("Weight") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The weight of the physical package in pounds.")> _
    Public ReadOnly Property Weight() As Single
        Get
            If (curObj("Weight") Is Nothing) Then
                Return CType(0, Single)
            End If
            Return CType(curObj("Weight"), Single)
        End Get
    End Property


    ' Description         :The width of the physical package in inches.
    ' Function to check if property is NULL: IsWidthNull

    <Browsable(False), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsWidthNull() As Boolean
        Get
            If (curObj("Width") Is Nothing) Then
                Return True
            End If
            Return False
        End Get
    End Property

    <Browsable(True), _
    TypeConverter(GetType(WMIValueTypeConverter)), _
    DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
    DescriptionAttribute("The width of the physical package in inches.")> _
    Public ReadOnly Property Width() As Single
        Get
            If (curObj("Width") Is Nothing) Then
                Return CType(0, Single)
            End If
            Return CType(curObj("Width"), Single)
        End Get
    End Property

    ' Checks whether a physical memory device, given by its object path,
    ' can be used in this physical memory array
    Public Function IsCompatible(ByVal ElementToCheck As System.Management.ManagementPath) As UInteger
        If (isEmbedded = False) Then
            Dim inParams As System.Management.ManagementBaseObject = Nothing
            inParams = PrivateLateBoundObject.GetMethodParameters("IsCompatible")
            ' WMI receives the path as a string, taken from ManagementPath.Path.
            inParams("ElementToCheck") = (ElementToCheck.Path)
            Dim outParams As System.Management.ManagementBaseObject = PrivateLateBoundObject.InvokeMethod("IsCompatible", inParams, Nothing)
            ' ReturnValue comes back boxed and is converted to UInteger. An embedded object
            ' returns 0 without any WMI call, so 0 alone does not show that a check took
            ' place.
            Return System.Convert.ToUInt32(outParams.Properties("ReturnValue").Value)
        Else
            Return System.Convert.ToUInt32(0)
        End If
    End Function


    ' Values of the MemoryErrorCorrection property
    Public Enum MemoryErrorCorrectionValues As Integer
        ''' <summary>
        ''' These numbers are the raw WMI values, and the getter casts the integer straight to
        ''' this enum, so the members must keep their numbers.
        ''' </summary>
        Reserved = 0
        Other = 1
        Unknown = 2
        None = 3
        Parity = 4
        Single_bit_ECC = 5
        Multi_bit_ECC = 6
        CRC = 7
    End Enum

    ' Values of the Use property
    Public Enum UseValues As Integer
        ''' <summary>
        ''' Raw WMI values for Use. The getter casts directly to this enum, so the numbers must
        ''' not change.
        ''' </summary>
        Reserved = 0
        Other = 1
        Unknown = 2
        System_memory = 3
        Video_memory = 4
        Flash_memory = 5
        Non_volatile_RAM = 6
        Cache_memory = 7
    End Enum

    ' Values of the Location property
    Public Enum LocationValues As Integer
        ''' <summary>
        ''' Raw WMI values for Location. The getter casts directly to this enum, so the numbers
        ''' must not change.
        ''' </summary>
        Reserved = 0
        Other = 1
        Unknown = 2
        System_board_or_motherboard = 3
        ISA_add_on_card = 4
        EISA_add_on_card = 5
        PCI_add_on_card = 6
        MCA_add_on_card = 7
        PCMCIA_add_on_card = 8
        Proprietary_add_on_card = 9
        NuBus = 10
        PC_98_C20_add_on_card = 11
        PC_98_C24_add_on_card = 12
        PC_98_E_add_on_card = 13
        PC_98_Local_bus_add_on_card = 14
    End Enum
End Class
