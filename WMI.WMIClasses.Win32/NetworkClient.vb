' Wraps instances of the WMI class Win32_NetworkClient in the root\CimV2 namespace as a component
' with typed, read-only properties for designers and property grids. Every typed getter reads
' through curObj. curObj points at a bound ManagementObject (built from a scope, path or key name,
' or handed in) or at an embedded ManagementBaseObject, which has no path or scope and is never
' committed. The shared GetInstances and CreateInstance methods pick a scope in order: the
' argument, then the shared StaticScope, then a new scope on root\CimV2. They wrap their results
' through the nested collection and enumerator. ToDateTime and ToDmtfDateTime convert between DMTF
' datetime strings and Date, and the nested converter and system-properties classes shape how
' values appear in a property grid.
Option Strict Off
Option Explicit On


Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization



Public Class NetworkClient
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Reads the double-underscore WMI system properties of whichever object this wrapper was built
    ''' on, embedded or bound.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Bound object used for Path, Scope, Put and Delete; it stays Nothing when the wrapper is
    ''' built from an embedded ManagementBaseObject.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean = true
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every typed property reads from: it is PrivateLateBoundObject for bound wrappers
    ''' and embeddedObj for embedded ones, so getters never need to test isEmbedded.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; when true, Scope and Path read as Nothing,
    ''' their setters do nothing and CommitObject skips Put.
    ''' </summary>
    Private isEmbedded As Boolean = false
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_NetworkClient"
    
    ''' <summary>
    ''' Shared by every instance and every static call: GetInstances and CreateInstance use it
    ''' whenever no scope is passed, and they build a fresh root\CimV2 scope only while it is still
    ''' Nothing.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Every constructor that takes a scope, path, key or options chains into the three-argument
    ''' constructor, passing Nothing for each part it does not receive.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keyName As String)
        ' The key becomes a full object path through ConstructPath, e.g. a key of Net gives
        ' root\CimV2:Win32_NetworkClient.Name="Net"; a Nothing key fails inside ConstructPath.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(NetworkClient.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyName As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(NetworkClient.ConstructPath(keyName)), CType(Nothing, System.Management.ObjectGetOptions))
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
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' A Nothing path skips the class check and yields an unbound ManagementObject whose path
        ' can be set later through Path. During construction curObj is still Nothing, so the check
        ' compares against the constant Win32_NetworkClient, and derived classes are accepted too.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' PrivateSystemProperties and curObj are set from the new object afterwards, so all
        ' property reads go to this object.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' Takes an existing object, such as one yielded by the collection or by CreateInstance, and
    ''' keeps it as the bound object only after its __CLASS or __DERIVATION matches.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Used for objects that are values inside another object rather than addressable instances;
    ''' they are kept separately from PrivateLateBoundObject so path-based operations are switched
    ''' off.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If (Me.CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant, independent of the scope the object was actually bound through.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and switches to the live object's __CLASS only when the
            ' object has a class path and that value is non-empty. A wrapper around a derived
            ' instance therefore reports the derived class name, and CheckIfProperClass compares
            ' against this value.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CStr(Me.curObj("__CLASS"))
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned and assignments
            ' are dropped.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path must name this class or a class derived from it; when the class
                ' names differ, the check binds a temporary object with no scope or options to
                ' read its class and ancestry.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Setting this changes the default scope for every later instance query and
            ' CreateInstance call in the process, not just for this instance.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Caption property is a short textual description (one-line string) "& _
        "of the object.")> _
    Public ReadOnly Property Caption() As String
        Get
            ' Like the other typed string properties, this reads the named value from curObj on
            ' every call and returns Nothing when WMI holds no value.
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Lets callers tell a missing InstallDate from a real one, since InstallDate returns
            ' DateTime.MinValue when the value is absent; ShouldSerializeInstallDate also relies
            ' on it.
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     TypeConverter(GetType(WMIValueTypeConverter)), _
     Description("The InstallDate property is datetime value indicating when the object was"& _
        " installed. A lack of a value does not indicate that the object is not installed.")> _
    Public ReadOnly Property InstallDate() As Date
        Get
            ' WMI holds this value as a DMTF string, so it is parsed with ToDateTime, which throws
            ' ArgumentOutOfRangeException on a malformed value.
            If (Not (Me.curObj("InstallDate")) Is Nothing) Then
                Return NetworkClient.ToDateTime(CType(Me.curObj("InstallDate"),String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Manufacturer property indicates the name of the manufacturer of the "& _
        "network client running on the Win32 system."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Microso"& _
        "ft Corporation")> _
    Public ReadOnly Property Manufacturer() As String
        Get
            Return CType(Me.curObj("Manufacturer"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Name property identifies the network name of the"&"network client r"& _
        "unning on a Win32 system."&Global.Microsoft.VisualBasic.ChrW(10)&"Example: Microsoft Windows Network")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Status property is a string indicating the current status of the obj"& _
        "ect. Various operational and non-operational statuses can be defined. Operational"& _
        " statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an elem"& _
        "ent may be functioning properly but predicting a failure in the near future. An e"& _
        "xample is a SMART-enabled hard drive. Non-operational statuses can also be specif"& _
        "ied. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could app"& _
        "ly during mirror-resilvering of a disk, reload of a user permissions list, or othe"& _
        "r administrative work. Not all such work is on-line, yet the managed element is n"& _
        "either ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As String
        Get
            Return CType(Me.curObj("Status"),String)
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Fast path: compares the class named in the path with ManagementClassName, ignoring case
        ' under the invariant culture. On a mismatch or a Nothing path, it binds a
        ' ManagementObject and defers to the object check, which reads the instance's own class
        ' and ancestry.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Accepts the object when its __CLASS matches, or when any entry of __DERIVATION (the
        ' object's parent classes) matches. For example, a class deriving from Win32_NetworkClient
        ' lists it there and passes.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        ' Reached when neither the class nor any listed ancestor matches, or when __DERIVATION is
        ' Nothing.
        Return false
    End Function
    
    ''' <summary>
    ''' Parses a 25-character DMTF datetime: date and time digits at offsets 0-13, a separator at
    ''' 14, six microsecond digits at 15-20, a sign at 21 and a three-digit UTC offset in minutes at
    ''' 22-24. A field written entirely as asterisks is treated as unspecified.
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As Date
        ' Each field starts from DateTime.MinValue (year 1, month 1, day 1, midnight), so
        ' unspecified asterisk fields still form a valid date.
        Dim initializer As Date = System.DateTime.MinValue
        Dim year As Integer = initializer.Year
        initializer = System.DateTime.MinValue
        Dim month As Integer = initializer.Month
        initializer = System.DateTime.MinValue
        Dim day As Integer = initializer.Day
        initializer = System.DateTime.MinValue
        Dim hour As Integer = initializer.Hour
        initializer = System.DateTime.MinValue
        Dim minute As Integer = initializer.Minute
        initializer = System.DateTime.MinValue
        Dim second As Integer = initializer.Second
        Dim microsecond As Long = 0
        Dim dmtf As String = dmtfDate
        Dim convertedUtc As Date = System.DateTime.MinValue
        Dim tempString As String = System.String.Empty
        ' Nothing, empty and any length other than 25 are all rejected with
        ' ArgumentOutOfRangeException before any field is read.
        If (dmtf Is Nothing) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        
        ' Any parse failure, such as a non-digit character in a field, is turned into
        ' ArgumentOutOfRangeException by the Catch below.
        Try
            tempString = dmtf.Substring(0, 4)
            If (("****" <> tempString) = true) Then
                year = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (("**" <> tempString) = true) Then
                month = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (("**" <> tempString) = true) Then
                day = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (("**" <> tempString) = true) Then
                hour = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (("**" <> tempString) = true) Then
                minute = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (("**" <> tempString) = true) Then
                second = Int32.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If (("******" <> tempString) = true) Then
                ' One microsecond is ten 100-nanosecond ticks, so 000250 becomes 2500 ticks; they
                ' are added after the date is built because the constructor takes whole
                ' milliseconds.
                microsecond = Int64.Parse(tempString)*10
            End If
            If (((((((((year < 0)  _
                        OrElse (month < 0))  _
                        OrElse (day < 0))  _
                        OrElse (hour < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (minute < 0))  _
                        OrElse (second < 0))  _
                        OrElse (microsecond < 0))) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' DateTime's constructor rejects out-of-range parts such as month 13 with its own
        ' ArgumentOutOfRangeException; this runs outside the Try, so that exception propagates as
        ' is.
        convertedUtc = New System.DateTime(year, month, day, hour, minute, second, 0)
        convertedUtc = convertedUtc.AddTicks(microsecond)
        ' The time is shifted from the string's offset to the local offset at that moment. With a
        ' local offset of +120 minutes and a string offset of +060, OffsetToBeAdjusted is 120 - 60
        ' = 60 and one hour is added.
        Dim tickOffset As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(convertedUtc)
        Dim UTCOffset As Integer = 0
        Dim OffsetToBeAdjusted As Long = 0
        Dim OrgUTCOffset As Long = CType((tickOffset.Ticks/TimeSpan.TicksPerMinute),Long)
        ' An offset written as *** leaves the value unadjusted; otherwise the sign and digits at
        ' 21-24 are parsed together, so -300 gives -300 minutes.
        tempString = dmtf.Substring(22, 3)
        If (("***" <> tempString) = true) Then
            tempString = dmtf.Substring(21, 4)
            Try 
                UTCOffset = Int32.Parse(tempString)
            Catch e As System.Exception
                Throw New System.ArgumentOutOfRangeException
            End Try
            OffsetToBeAdjusted = (OrgUTCOffset - UTCOffset)
            convertedUtc = convertedUtc.AddMinutes(CType(OffsetToBeAdjusted,Double))
        End If
        Return convertedUtc
    End Function
    
    ''' <summary>
    ''' Builds the same 25-character layout that ToDateTime reads, taking the suffix from the local
    ''' time-zone offset that applies to the given date.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As Date) As String
        Dim utcString As String = String.Empty
        Dim tickOffsetSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim OffsetMins As Long = CType((tickOffsetSpan.Ticks/TimeSpan.TicksPerMinute),Long)
        Dim strMicrosec As String
        strMicrosec = ""
        ' An offset too large for three digits is avoided by converting the date to UTC and
        ' writing +000 instead.
        If (System.Math.Abs(OffsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            ' Positive offsets are zero-padded, e.g. 60 minutes gives +060. For negatives the sign
            ' is stripped from the text and written back in front of the padded digits, so -300
            ' stays -300 and -60 becomes -060.
            If (tickOffsetSpan.Ticks >= 0) Then
                utcString = ("+"  _
                            + (tickOffsetSpan.Ticks/TimeSpan.TicksPerMinute).ToString.PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            Else
                utcString = OffsetMins.ToString
                utcString = ("-"  _
                            + utcString.Substring(1, (utcString.Length - 1)).PadLeft(3, Global.Microsoft.VisualBasic.ChrW(48)))
            End If
        End If
        Dim dmtfDateTime As String = [date].Year.ToString.PadLeft(4, Global.Microsoft.VisualBasic.ChrW(48))
        dmtfDateTime = (dmtfDateTime + [date].Month.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Day.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Hour.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Minute.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + [date].Second.ToString.PadLeft(2, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + ".")
        ' dtTemp drops the sub-second part of the date so that the tick difference below is only
        ' the fraction of a second.
        Dim dtTemp As Date = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Leftover ticks times 1000, divided by 10000 ticks per millisecond, give microseconds:
        ' 2500 ticks give 250, written below as 000250.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks)*1000)\TimeSpan.TicksPerMillisecond)
        strMicrosec = microsec.ToString
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        dmtfDateTime = (dmtfDateTime + strMicrosec.PadLeft(6, Global.Microsoft.VisualBasic.ChrW(48)))
        dmtfDateTime = (dmtfDateTime + utcString)
        Return dmtfDateTime
    End Function
    
    ''' <summary>
    ''' Found by ComponentModel through the ShouldSerialize naming pattern; returning false for a
    ''' missing InstallDate makes WMIValueTypeConverter.ConvertTo show NULL instead of
    ''' DateTime.MinValue.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function
    
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Writes changes back to WMI with Put for bound wrappers only; embedded objects have no
        ' path to write to, so the call does nothing for them. An instance from CreateInstance is
        ' stored in WMI only once this runs.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    Private Overloads Shared Function ConstructPath(ByVal keyName As String) As String
        ' Builds an object path keyed on Name. Backslashes are escaped before quotes so that the
        ' backslashes added for quotes are not doubled again: a key of A"B\C becomes
        ' Name="A\"B\\C".
        Dim strPath As String = "root\CimV2:Win32_NetworkClient"
        strPath = (strPath + ".Name="+"""")
        strPath = (strPath + (keyName.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    Public Shared Overloads Function GetInstances() As NetworkClientCollection
        ' The convenience overloads pass Nothing for every omitted scope, condition, property list
        ' or option set and leave the defaults to the full overloads.
        Return NetworkClient.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal condition As String) As NetworkClientCollection
        Return NetworkClient.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As NetworkClientCollection
        Return NetworkClient.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NetworkClientCollection
        Return NetworkClient.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As NetworkClientCollection
        ' Scope order: the argument, then the shared StaticScope, then a new scope pointed at
        ' root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (NetworkClient.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = NetworkClient.statMgmtScope
            End If
        End If
        Dim mgmtPath As New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_NetworkClient"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' Caller-supplied options are used as given; default options get EnsureLocatable so each
        ' returned object carries a path usable by CommitObject, Delete or Path.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        ' Enumerates instances through the class object itself, without a query, so no filtering
        ' or column selection happens here.
        Return New NetworkClientCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As NetworkClientCollection
        Return NetworkClient.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As NetworkClientCollection
        Return NetworkClient.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NetworkClientCollection
        If (mgmtScope Is Nothing) Then
            If (NetworkClient.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = NetworkClient.statMgmtScope
            End If
        End If
        Dim ObjectSearcher As ManagementObjectSearcher
        Dim enumOptions As EnumerationOptions
        ' A WQL SELECT is built from the class name, the optional WHERE condition and the optional
        ' property list; the same scope fallback as the other overload applies.
        ObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_NetworkClient", condition, selectedProperties))
        ' Unlike the enumeration overload, this one takes no options from the caller and always
        ' sets EnsureLocatable.
        enumOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New NetworkClientCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)> _
    Public Shared Function CreateInstance() As NetworkClient
        ' Same scope order as GetInstances without an explicit scope: StaticScope when set,
        ' otherwise a new scope on CreatedWmiNamespace.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance yields a ManagementObject, so the bound-object
        ' constructor is used; the new instance exists only in memory until CommitObject puts it.
        Return New NetworkClient(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)> _
    Public Sub Delete()
        ' Removes the instance from WMI through the bound object.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    ''' <summary>
    ''' Adapts a ManagementObjectCollection so that enumeration and CopyTo yield NetworkClient
    ''' wrappers instead of raw objects; Count and IsSynchronized come straight from the inner
    ''' collection.
    ''' </summary>
    Public Class NetworkClientCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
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
        
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Locking uses this wrapper object, not the inner collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' Copies the raw objects first and then overwrites each copied slot in place with a
            ' wrapper, so the target array must accept both element types, e.g. an Object array.
            ' With index 2 and three objects, slots 2 to 4 are rewritten.
            Me.ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            For nCtr = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New NetworkClient(CType(array.GetValue(nCtr),ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call wraps a fresh inner enumerator, so separate loops over the same collection
            ' do not share a position.
            Return New NetworkClientEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        Public Class NetworkClientEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current give different
                    ' NetworkClient objects over the same ManagementObject, and the class check
                    ' runs each time.
                    Return New NetworkClient(CType(Me.ObjectEnumerator.Current,ManagementObject))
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
    
    ''' <summary>
    ''' Applied to InstallDate through its TypeConverter attribute; ComponentModel constructs it
    ''' with the property's type. Every member defers to that type's standard converter except
    ''' ConvertTo.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When the property descriptor reports that the value should not be serialized, as
            ' ShouldSerializeInstallDate does for a missing date, the text NULL is returned
            ' instead of the base conversion. With no context the base converter is always used.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return "NULL"
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' Exposes the WMI system properties of one object as typed read-only members.
    ''' ExpandableObjectConverter lets a property grid expand this object under SystemProperties.
    ''' </summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each member reads its value afresh from the wrapped object rather than caching
                ' it.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The same parent-class list that CheckIfProperClass scans when deciding whether
                ' an object belongs to this class.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                ' This is the __PATH string read from the object itself, so it is available for
                ' embedded objects too, where the outer Path property returns Nothing.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
