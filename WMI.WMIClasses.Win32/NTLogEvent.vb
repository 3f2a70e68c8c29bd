' Wraps one WMI Win32_NTLogEvent object from root\CimV2 as a component and exposes its fields as
' typed, read-only properties. Every property read goes through curObj. The constructors set
' curObj either to a ManagementObject, bound by path or passed in, or to an embedded
' ManagementBaseObject, and that choice decides whether Scope, Path and CommitObject do anything.
' Shared GetInstances overloads pick a scope from the argument, then StaticScope, then a new
' root\CimV2 scope, and return results wrapped one at a time by NTLogEventCollection and its
' enumerator. Numeric properties that may be NULL have IsXNull and ShouldSerializeX companions,
' which WMIValueTypeConverter reads so that absent values show as blank text. ToDateTime and
' ToDmtfDateTime convert between 25-character DMTF time strings and local DateTime values.
Option Strict Off
Option Explicit On

Imports System
Imports System.Management
Imports System.ComponentModel
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Holds either a late-bound ManagementObject (PrivateLateBoundObject) or an embedded
''' ManagementBaseObject (embeddedObj). curObj always points at whichever one is set, so the
''' property getters work the same way in both modes.
''' </summary>
Public Class NTLogEvent
    Inherits System.ComponentModel.Component

    'Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    'Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_NTLogEvent"

    'Private member variable to hold the ManagementSystemProperties object
    Private PrivateSystemProperties As ManagementSystemProperties

    'Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    'Member variable to store the 'autocommit' value.
    Private AutoCommitProp As Boolean = True

    'Private variables to hold values to embedded objects
    'This variable is used when the class is instantiated as an embedded object
    Private embeddedObj As System.Management.ManagementBaseObject
    'This variable holds a reference to the current embedded object
    'Note that this same variable is used for both abstracting normal objects
    'as well as embedded objects
    Private curObj As System.Management.ManagementBaseObject
    'This boolean remembers whether this class has been instantiated as normal class
    'or as an embedded object.
    Private isEmbedded As Boolean = False

    'Static scope for static methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

#Region "Constructors"

    'The different constructors are used to initialize an instance of the class
    'depending on specific requirements.  Note that some of the constructors take
    'in key values as parameters, and they are meant to be used for binding to 
    'existing WMI objects.

    Public Sub New()
        ' Passes a Nothing path, so the class check is skipped and the ManagementObject is created
        ' with no path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' keyLogfile must not be Nothing, because ConstructPath calls Replace on it to build the key
    ''' path.
    ''' </summary>
    Public Sub New(ByVal keyLogfile As String, ByVal keyRecordNumber As UInt32)
        Me.New(Nothing, New System.Management.ManagementPath(ConstructPath(keyLogfile, keyRecordNumber)), Nothing)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyLogfile As String, ByVal keyRecordNumber As UInt32)
        ' Same as the key constructor above, but the object is resolved in the given scope instead
        ' of the default one.
        Me.New(mgmtScope, New System.Management.ManagementPath( _
                   ConstructPath(keyLogfile, keyRecordNumber)), Nothing)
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

    ''' <summary>
    ''' All path-based constructors end here. The class check runs only when a path is given, and it
    ''' throws ArgumentException when neither the path's class nor the fetched object's class or
    ''' ancestors match.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        If (Not (path) Is Nothing) Then
            ' curObj is still Nothing at this point, so ManagementClassName gives the fallback
            ' name. If the path names another class, CheckIfProperClass builds a ManagementObject
            ' from it and reads __CLASS and __DERIVATION to decide.
            If (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' The new object becomes curObj, so every property getter reads from it. SystemProperties
        ' wraps the same instance.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' Accepts an object whose __CLASS, or any entry in its __DERIVATION, equals the expected class
    ''' name, compared without regard to case. Because this overload is more specific, a
    ''' ManagementObject argument is handled here and not by the embedded overload.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' Embedded mode: PrivateLateBoundObject stays Nothing, Scope and Path return Nothing, their
    ''' setters are ignored, and CommitObject does nothing.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        If (CheckIfProperClass(theObject) = True) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

#End Region

#Region "Properties"

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A fixed constant; it does not reflect the namespace the bound object actually came
            ' from.
            Return "root\CimV2"
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the bound object's own __CLASS, so an instance of a derived class reports
            ' the derived name. It falls back to the constant when no object is bound or __CLASS
            ' is empty or Nothing.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    If ((strRet Is Nothing) OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the same object in both modes: the bound ManagementObject, or the embedded
            ' base object.
            Return curObj
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded object has no scope of its own, so Nothing is returned. The setter below
            ' silently ignores the value in that mode.
            If (isEmbedded = False) Then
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

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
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
            ' As with Scope, embedded objects report no path.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' Validates the new path before assigning it. Here curObj is already bound, so the
                ' name being compared is the bound object's actual class. A path naming another
                ' class makes CheckIfProperClass fetch that object with the default scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared setting. Changing it affects later GetInstances and CreateInstance calls made
            ' anywhere in the process.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsCategoryNull() As Boolean
        Get
            ' A Nothing value is how WMI NULL arrives. ShouldSerializeCategory relies on this
            ' test.
            If curObj("Category") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("Specifies a subcategory for this event. This subcategory is source specific.")> _
    Public ReadOnly Property Category() As UShort
        Get
            ' A NULL value reads as 0, so callers that must tell NULL from a real 0 check
            ' IsCategoryNull first.
            If curObj("Category") Is Nothing Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(curObj("Category"), UInt16)
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("Specifies the translation of the subcategory. The translation is source specific.")> _
    Public ReadOnly Property CategoryString() As String
        Get
            ' The string-typed properties do no NULL handling: a NULL WMI value comes back as
            ' Nothing.
            Return CType(curObj("CategoryString"), String)
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The variable-length null-terminated string specifying the name of the computer that generated this event.")> _
    Public ReadOnly Property ComputerName() As String
        Get
            Return CType(curObj("ComputerName"), String)
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The binary data that accompanied the report of the NT event.")> _
    Public ReadOnly Property Data() As Byte()
        Get
            ' Returns Nothing when the event carried no binary data.
            Return CType(curObj("Data"), Byte())
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEventCodeNull() As Boolean
        Get
            If curObj("EventCode") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("This property has the value of the lower 16-bits of the EventIdentifier " & _
                 "property. It is present to match the value displayed in the NT Event Viewer. " & _
                 "NOTE: Two events from the same source may have the same value for this property " & _
                 "but may have different severity and EventIdentifier values")> _
    Public ReadOnly Property EventCode() As UShort
        Get
            ' NULL reads as 0. IsEventCodeNull tells this apart from a real code of 0.
            If curObj("EventCode") Is Nothing Then
                Return System.Convert.ToUInt16(0)
            Else
                Return CType(curObj("EventCode"), UInt16)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEventIdentifierNull() As Boolean
        Get
            If curObj("EventIdentifier") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("Identifies the event. This is specific to the source that generated the event " & _
                 "log entry, and is used, together with SourceName, to uniquely identify an NT " & _
                 "event type.")> _
    Public ReadOnly Property EventIdentifier() As UInt32
        Get
            ' NULL reads as 0. IsEventIdentifierNull tells this apart from a real identifier of 0.
            If curObj("EventIdentifier") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("EventIdentifier"), UInt32)
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsEventTypeNull() As Boolean
        Get
            If curObj("EventType") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("The Type property specifies the type of event.")> _
    Public ReadOnly Property [EventType]() As EventTypeValues
        Get
            ' NULL maps to 0, which is INVALID_ENUM_VALUE. Convert.ToInt32 accepts whichever
            ' numeric type WMI boxed, and the enum cast does not validate, so a number outside 0
            ' to 5 comes back as an unnamed enum value.
            If curObj("EventType") Is Nothing Then
                Return CType(Convert.ToInt32(0), EventTypeValues)
            Else
                Return CType(Convert.ToInt32(curObj("EventType")), EventTypeValues)
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The insertion strings that accompanied the report of the NT event.")> _
    Public ReadOnly Property InsertionStrings() As String()
        Get
            ' Returns Nothing when the event has no insertion strings.
            Return CType(curObj("InsertionStrings"), String())
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The name of NT Eventlog logfile. This is used together with the RecordNumber " & _
                 "to uniquely identify an instance of this class.")> _
    Public ReadOnly Property Logfile() As String
        Get
            ' One of the two key properties, together with RecordNumber. ConstructPath builds
            ' paths from these same two values.
            Return CType(curObj("Logfile"), String)
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The event message as it appears in the NT Eventlog. This is a standard message " & _
                 "with zero or more insertion strings supplied by the source of the NT event. " & _
                 "The insertion strings are inserted into the standard message in a predefined " & _
                 "format. If there are no insertion strings or there is a problem inserting the " & _
                 "insertion strings, only the standard message will be present in this field.")> _
    Public ReadOnly Property Message() As String
        Get
            Return CType(curObj("Message"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsRecordNumberNull() As Boolean
        Get
            If curObj("RecordNumber") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("Identifies the event within the NT Eventlog logfile. This is specific to " & _
                 "the logfile and is used together with the logfile name to uniquely identify " & _
                 "an instance of this class.")> _
    Public ReadOnly Property [RecordNumber]() As UInt32
        Get
            ' NULL reads as 0. IsRecordNumberNull tells this apart from a real record number of 0.
            If curObj("RecordNumber") Is Nothing Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("RecordNumber"), UInt32)
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The variable-length null-terminated string specifying the name of the source " & _
                 "(application, service, driver, subsystem) that generated the entry. It is used, " & _
                 "together with the EventIdentifier, to uniquely identify an NT event type.")> _
    Public ReadOnly Property SourceName() As String
        Get
            Return CType(curObj("SourceName"), String)
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTimeGeneratedNull() As Boolean
        Get
            If curObj("TimeGenerated") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("Specifies the time at which the source generated the event.")> _
    Public ReadOnly Property TimeGenerated() As Date
        Get
            ' NULL returns a default Date (DateTime.MinValue). Otherwise the DMTF string goes
            ' through ToDateTime, which throws ArgumentOutOfRangeException if the string is
            ' malformed.
            If curObj("TimeGenerated") Is Nothing Then
                Return Nothing
            Else
                Return ToDateTime(CType(curObj("TimeGenerated"), String))
            End If
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsTimeWrittenNull() As Boolean
        Get
            If curObj("TimeWritten") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <TypeConverter(GetType(WMIValueTypeConverter))> _
    <Description("Specifies the time at which the event was written to the logfile.")> _
    Public ReadOnly Property TimeWritten() As Date
        Get
            If curObj("TimeWritten") Is Nothing Then
                Return Nothing
            Else
                ' Same conversion and NULL handling as TimeGenerated.
                Return ToDateTime(CType(curObj("TimeWritten"), String))
            End If
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("Specifies the type of event. This is an enumerated string")> _
    Public ReadOnly Property [Type]() As String
        Get
            ' The string form of the event type; EventType gives the numeric enum form.
            Return CType(curObj("Type"), String)
        End Get
    End Property

    <Browsable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Description("The user name of the logged on user when the event ocurred. If the user " & _
                 "name cannot be determined this will be NULL")> _
    Public ReadOnly Property [User]() As String
        Get
            ' Nothing when the user name could not be determined.
            Return CType(curObj("User"), String)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fast path: a path whose ClassName matches, ignoring case with the invariant culture, is
    ''' accepted without contacting WMI. Any other path, including Nothing, goes to the object
    ''' overload through a new ManagementObject, whose __CLASS read fetches the object.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing) AndAlso _
            (String.Compare(path.ClassName, Me.ManagementClassName, _
                            True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ''' <summary>
    ''' First compares __CLASS. If that fails, it walks __DERIVATION, the names of the object's
    ''' ancestor classes, and accepts a match at any position. So an instance of a class derived
    ''' from Win32_NTLogEvent passes. A Nothing array means no ancestors and returns False.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing) AndAlso _
          (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If Not parentClasses Is Nothing Then
                Dim count As Integer = 0
                While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count), String), Me.ManagementClassName, _
                           True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                    count = (count + 1)
                End While
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' The component model finds ShouldSerialize&lt;Property&gt; methods by name.
    ''' PropertyDescriptor.ShouldSerializeValue calls them, and WMIValueTypeConverter.ConvertTo uses
    ''' that call to show NULL values as empty text.
    ''' </summary>
    Private Function ShouldSerializeCategory() As Boolean
        If (Me.IsCategoryNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets EventCode display blank, instead of 0, when the WMI value is NULL.
    ''' </summary>
    Private Function ShouldSerializeEventCode() As Boolean
        If (Me.IsEventCodeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets EventIdentifier display blank when NULL.
    ''' </summary>
    Private Function ShouldSerializeEventIdentifier() As Boolean
        If (Me.IsEventIdentifierNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets EventType display blank, instead of INVALID_ENUM_VALUE, when NULL.
    ''' </summary>
    Private Function ShouldSerializeEventType() As Boolean
        If (Me.IsEventTypeNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Lets RecordNumber display blank when NULL.
    ''' </summary>
    Private Function ShouldSerializeRecordNumber() As Boolean
        If (Me.IsRecordNumberNull = False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Parses the DMTF layout yyyyMMddHHmmss.ffffff followed by a sign and a three-digit minute
    ''' offset, 25 characters in all. Any field written entirely as asterisks keeps its default. The
    ''' result is shifted from the string's offset to the local offset in effect at that moment.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' A Nothing Date is DateTime.MinValue. These defaults, used for wildcard fields, are
        ' therefore year 1, month 1, day 1 and time 0:00:00.
        Dim initializer As Date = Nothing
        Dim year As Integer = initializer.Year
        initializer = Nothing
        Dim month As Integer = initializer.Month
        initializer = Nothing
        Dim day As Integer = initializer.Day
        initializer = Nothing
        Dim hour As Integer = initializer.Hour
        initializer = Nothing
        Dim minute As Integer = initializer.Minute
        initializer = Nothing
        Dim second As Integer = initializer.Second
        Dim microsec As Long = 0
        Dim tempString As String = dmtfDate
        Dim returnValue As DateTime = DateTime.MinValue
        Dim tokens As String = String.Empty
        ' Nothing, empty, and wrong-length input all raise the same ArgumentOutOfRangeException,
        ' with no message.
        If (tempString Is Nothing) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (tempString.Length = 0) Then
            Throw New ArgumentOutOfRangeException()
        End If
        If (Not (tempString.Length = 25)) Then
            Throw New ArgumentOutOfRangeException()
        End If
        Try
            ' Field positions: 0-3 year, 4-5 month, 6-7 day, 8-9 hour, 10-11 minute, 12-13 second.
            ' Position 14 is the dot and is never checked.
            tokens = tempString.Substring(0, 4)
            If (Not ("****" = tokens)) Then
                year = Int32.Parse(tokens)
            End If
            tokens = tempString.Substring(4, 2)
            If (Not ("**" = tokens)) Then
                month = Int32.Parse(tokens)
            End If
            tokens = tempString.Substring(6, 2)
            If (Not ("**" = tokens)) Then
                day = Int32.Parse(tokens)
            End If
            tokens = tempString.Substring(8, 2)
            If (Not ("**" = tokens)) Then
                hour = Int32.Parse(tokens)
            End If
            tokens = tempString.Substring(10, 2)
            If (Not ("**" = tokens)) Then
                minute = Int32.Parse(tokens)
            End If
            tokens = tempString.Substring(12, 2)
            If (Not ("**" = tokens)) Then
                second = Int32.Parse(tokens)
            End If
            ' Positions 15-20 hold microseconds. Multiplying by 10 turns them into 100-nanosecond
            ' ticks, so 123456 becomes 1234560 ticks.
            tokens = tempString.Substring(15, 6)
            If (Not ("******" = tokens)) Then
                microsec = (Int64.Parse(tokens) * 10)
            End If
            ' Int32.Parse accepts a leading minus sign, so a field such as "-1" parses and has to
            ' be rejected here.
            If ((((((((year < 0) _
                        OrElse (month < 0)) _
                        OrElse (day < 0)) _
                        OrElse (hour < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (minute < 0)) _
                        OrElse (second < 0)) _
                        OrElse (microsec < 0)) Then
                Throw New ArgumentOutOfRangeException
            End If
        Catch e As Exception
            Throw New ArgumentOutOfRangeException
        End Try
        ' This sits outside the Try. A parsed month of 13 or a day of 31 in a 30-day month throws
        ' from the DateTime constructor itself, which is also an ArgumentOutOfRangeException.
        returnValue = New DateTime(year, month, day, hour, minute, second, 0)
        returnValue = returnValue.AddTicks(microsec)
        ' The local offset is taken for the parsed instant, so the daylight-saving rule for that
        ' moment applies, not the current one.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(returnValue)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        ' The / operator divides as Double and CType rounds the result. A two-hour offset gives
        ' 120.
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Long)
        ' Positions 22-24 equal to "***" mean the offset is unknown, and the value is returned
        ' unadjusted.
        tokens = tempString.Substring(22, 3)
        If (tokens <> "***") Then
            ' Reads positions 21-24 so the sign is included: "+060" parses as 60 and "-300" as
            ' -300.
            tokens = tempString.Substring(21, 4)
            Try
                UTCOffset = Int32.Parse(tokens)
            Catch e As Exception
                Throw New ArgumentOutOfRangeException
            End Try
            ' Example: the string says +060 and the local offset is +120 minutes. 120 - 60 = 60,
            ' so 10:30:00 in the string becomes 11:30:00 local.
            OffsetToBeAdjusted = (OffsetMins - UTCOffset)
            returnValue = returnValue.AddMinutes(OffsetToBeAdjusted)
        End If
        Return (returnValue)
    End Function

    ''' <summary>
    ''' Writes the date's fields as given and appends this machine's UTC offset for that moment; the
    ''' date's Kind is not consulted. The output is always 25 characters and can be read back by
    ''' ToDateTime.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As DateTime) As String
        Dim dmtfDateTime As String
        Dim tempString As String = String.Empty
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffset.Ticks / TimeSpan.TicksPerMinute), Long)
        ' Three digits cannot hold an offset above 999 minutes. In that case the date is converted
        ' to UTC and written with "+000".
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            tempString = "+000"
        Else
            If (tickOffset.Ticks >= 0) Then
                ' A 60-minute offset gives "60", padded to "060", so the suffix is "+060".
                tempString = ("+" + (tickOffset.Ticks / TimeSpan.TicksPerMinute).ToString.PadLeft(3, CType("0", Char)))
            Else
                ' Strips the minus sign before padding: -300 becomes "300", and -60 becomes "60"
                ' then "060", so the suffix is "-060".
                Dim strTemp As String = OffsetMins.ToString
                tempString = ("-" + strTemp.Substring(1, (strTemp.Length - 1)).PadLeft(3, CType("0", Char)))
            End If
        End If
        ' Year is padded to 4 digits and the remaining fields to 2, giving the 14 digits before
        ' the dot.
        dmtfDateTime = [date].Year.ToString.PadLeft(4, CType("0", Char))
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + ".")
        ' The same moment truncated to the whole second. Subtracting its ticks leaves only the
        ' sub-second part.
        Dim dtTemp As DateTime = New DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' ticks * 1000 \ TicksPerMillisecond equals ticks \ 10, which is microseconds. For
        ' example, 1234567 ticks becomes 123456; the last tick digit is truncated.
        Dim microsec As Long = (([date].Ticks - dtTemp.Ticks) * 1000 \ TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' The sub-second part is at most 9999999 ticks, or 999999 microseconds, so six digits is
        ' the normal maximum. This cut only caps the length.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, CType("0", Char)))
        dmtfDateTime = (dmtfDateTime + tempString)
        Return dmtfDateTime
    End Function

    Private Function ShouldSerializeTimeGenerated() As Boolean
        If (Me.IsTimeGeneratedNull = False) Then
            Return True
        End If
        Return False
    End Function

    Private Function ShouldSerializeTimeWritten() As Boolean
        If (Me.IsTimeWrittenNull = False) Then
            Return True
        End If
        Return False
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        ' Writes changes back to WMI with Put. For an embedded object the call does nothing.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Produces a path such as root\CimV2:Win32_NTLogEvent.Logfile="Application",RecordNumber=42.
    ''' The logfile name is placed between double quotes, with backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyLogfile As String, ByVal keyRecordNumber As UInt32) As String
        Dim strPath As String = "root\CimV2:Win32_NTLogEvent"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again. For example, a"b becomes "a\"b".
        strPath = String.Concat(strPath, String.Concat(".Logfile=", String.Concat("""", String.Concat(keyLogfile.Replace("\", "\\").Replace("""", "\"""), """"))))
        ' The record number is written unquoted, as its decimal text.
        strPath = String.Concat(strPath, String.Concat(",RecordNumber=", CType(keyRecordNumber, String)))
        Return strPath
    End Function

    ''' <summary>
    ''' Every GetInstances overload ends in one of two workers. One enumerates all instances of the
    ''' class; the other runs a SelectQuery with a condition and selected properties.
    ''' </summary>
    Public Shared Function GetInstances() As NTLogEventCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As NTLogEventCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As NTLogEventCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NTLogEventCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As NTLogEventCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a new scope on
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath()
        mgmtPath.ClassName = "Win32_NTLogEvent"
        mgmtPath.NamespacePath = CreatedWmiNamespace
        Dim objMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Only when no options are passed are defaults built here, with EnsureLocatable set so
        ' each returned object carries a path. Options supplied by the caller are used exactly as
        ' given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = True
        End If
        ' The results are not wrapped here; the collection wraps each object only when it is read.
        Return New NTLogEventCollection(objMgmtClass.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As NTLogEventCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As NTLogEventCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' condition becomes the query's WHERE text, and selectedProperties limits which properties are
    ''' fetched. Properties left out read as Nothing, so their IsXNull checks return True and their
    ''' numeric getters return 0.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NTLogEventCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectQuery As ObjectQuery = New SelectQuery("Win32_NTLogEvent", condition, selectedProperties)
        Dim objMgmtObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, ObjectQuery)
        ' This worker always replaces the searcher's options. No overload lets a caller pass
        ' options for a query.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        objMgmtObjectSearcher.Options = enumOptions
        Return New NTLogEventCollection(objMgmtObjectSearcher.Get)
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Shared Shadows Function CreateInstance() As NTLogEvent
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim mgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance returns a ManagementObject, so the non-embedded constructor runs. Its
        ' __CLASS is the class itself, so the class check passes.
        Return New NTLogEvent(mgmtClass.CreateInstance())
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Overloads Sub Delete()
        ' Deletes through PrivateLateBoundObject, which only the non-embedded constructors set.
        PrivateLateBoundObject.Delete()
    End Sub

#End Region

#Region "Enumerators"

    ''' <summary>
    ''' Typed read-only view of the double-underscore system properties of the same object curObj
    ''' refers to. ExpandableObjectConverter lets it expand as a nested node in a property grid.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of Nothing to Integer gives 0, so a missing __GENUS or __PROPERTY_COUNT
                ' reads as 0.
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
                ' The same ancestor list that CheckIfProperClass walks when __CLASS does not
                ' match.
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

    ''' <summary>
    ''' Values 1 to 5 are what EventType casts the numeric WMI value to. The EventType getter
    ''' returns INVALID_ENUM_VALUE (0) when the value is NULL.
    ''' </summary>
    Public Enum EventTypeValues
        [error] = 1
        warning = 2
        information = 3
        security_audit_success = 4
        security_audit_failure = 5
        INVALID_ENUM_VALUE = 0
    End Enum

#End Region

#Region "ValueToPropertyTypeConverters"

    ''' <summary>
    ''' TypeDescriptor builds this converter with the property's type. Every call goes to that
    ''' type's default converter except ConvertTo, which blanks values whose ShouldSerialize method
    ''' returns False.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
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
            If (Not (context) Is Nothing) Then
                ' When the property's ShouldSerialize method says no (the WMI value is NULL), an
                ' empty string is returned whatever destinationType is, so a NULL UInt32 shows
                ' blank instead of 0. Without a context, the base conversion always runs.
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                    Return ""
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

#End Region

#Region "Enumerator Implementation"

    ''' <summary>
    ''' Adapts ManagementObjectCollection to ICollection. Items are wrapped in NTLogEvent only when
    ''' copied or enumerated; nothing is cached.
    ''' </summary>
    Public Class NTLogEventCollection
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
                ' Returns the wrapper itself, not the inner collection's SyncRoot.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw ManagementObjects first, then replaces each slot in place with its
            ' wrapper. The array's element type must therefore accept both ManagementObject and
            ' NTLogEvent, as an Object array does.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To index + ObjectCollection.Count - 1
                array.SetValue(New NTLogEvent(CType(array.GetValue(nCtr), ManagementObject)), nCtr)
            Next nCtr
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            Return New NTLogEventEnumerator(ObjectCollection.GetEnumerator)
        End Function

        Public Class NTLogEventEnumerator
            Implements System.Collections.IEnumerator
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new NTLogEvent around the current
                    ' ManagementObject, so two reads return different wrappers over the same
                    ' object.
                    Return New NTLogEvent(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting go straight to the WMI enumerator, so its rules on
                ' resetting and repeated enumeration apply unchanged.
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub
        End Class
    End Class

#End Region

End Class
