Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization


''' <summary>
''' Deriving from Component lets the wrapper be placed on a designer surface; the Browsable and
''' DesignerSerializationVisibility attributes decide what a property grid shows and keep the
''' WMI-backed values out of generated designer code.
''' </summary>
Public Class DCOMApplication
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Built over the same object that curObj refers to, so its values follow that object rather
    ''' than a snapshot.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Stays Nothing when the wrapper was built from an embedded ManagementBaseObject, which is why
    ''' Scope, Path and CommitObject test isEmbedded before using it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Set to True by every constructor; in the shown code only the AutoCommit property reads or
    ''' writes it, and CommitObject does not consult it.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every data property and ManagementClassName read from: the same reference as
    ''' PrivateLateBoundObject in bound mode, and as embeddedObj in embedded mode.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Switches Scope, Path and CommitObject to their embedded behaviour: Scope and Path return
    ''' Nothing, their setters do nothing, and CommitObject writes nothing.
    ''' </summary>
    Private isEmbedded As Boolean = False
    
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    Private Shared CreatedClassName As String = "Win32_DCOMApplication"
    
    ''' <summary>
    ''' Shared by every instance in the process; when it is Nothing, CreateInstance and GetInstances
    ''' build a fresh scope on root\CimV2 on each call.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    Public Sub New()
        ' With a Nothing path the class check is skipped and the ManagementObject is created
        ' unbound, so properties can be read only once a Path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    Public Sub New(ByVal keyAppID As String)
        ' The key value becomes a full object path through ConstructPath, so the instance is
        ' located by its AppID key.
        Me.New(Nothing, New System.Management.ManagementPath(DCOMApplication.ConstructPath(keyAppID)), Nothing)
    End Sub
    
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAppID As String)
        Me.New(mgmtScope, New System.Management.ManagementPath(DCOMApplication.ConstructPath(keyAppID)), Nothing)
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
    ''' All path-based constructors end here; the scope and options go unchanged into the
    ''' ManagementObject, and Nothing for either leaves the library defaults.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        Me.AutoCommitProp = true
        ' curObj is still Nothing here, so ManagementClassName yields Win32_DCOMApplication; a
        ' path naming another class makes CheckIfProperClass fetch the object to compare its
        ' __CLASS and __DERIVATION, and a mismatch throws before any field is set.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    ''' <summary>
    ''' VB picks this overload over the ManagementBaseObject one whenever the argument's static type
    ''' is ManagementObject, as in CreateInstance and the collection classes, so those results are
    ''' bound and can be saved or deleted.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        Me.AutoCommitProp = True
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    ''' <summary>
    ''' Embedded mode: the object is kept only as embeddedObj, so it has no scope or path of its own
    ''' through this wrapper.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        Me.AutoCommitProp = True
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Once an object is attached its own __CLASS is used, so an instance of a derived
            ' class reports that class name; an empty or null __CLASS falls back to
            ' Win32_DCOMApplication.
            If (Not (Me.curObj) Is Nothing)  AndAlso  (Not (Me.curObj.ClassPath) Is Nothing) Then
                strRet = CType(Me.curObj("__CLASS"),String)
                If (((strRet) Is Nothing)  OrElse  (strRet = String.Empty)) Then
                    strRet = CreatedClassName
                End If
            End If
            Return strRet
        End Get
    End Property

    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own through this wrapper, so Nothing is
            ' returned and a set value is dropped.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(ByVal value As Boolean)
            Me.AutoCommitProp = value
        End Set
    End Property

    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (Me.isEmbedded = false) Then
                ' curObj is set by now, so the comparison uses ManagementClassName as read from
                ' the current object, and a path that fails it throws before the bound object
                ' changes.
                If (Me.CheckIfProperClass(Nothing, value, Nothing)  <>  true) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Changing this affects every later CreateInstance and GetInstances call in the
            ' process that is given no scope of its own.
            Return statMgmtScope
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            statMgmtScope = value
        End Set
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The AppID property is a Globally Unique Identifier (GUID) for the DCOM application.")> _
    Public ReadOnly Property AppID() As System.String
        Get
            ' A null WMI value comes back as Nothing through CType rather than as an empty string.
            Return CType(Me.curObj("AppID"),System.String)
        End Get
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("The Caption property is a short textual description (one-line string) of the object.")> _
    Public ReadOnly Property Caption() As System.String
        Get
            Return CType(Me.curObj("Caption"),System.String)
        End Get
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Description property provides a textual description of the object. ")> _
    Public ReadOnly Property Description() As System.String
        Get
            Return CType(Me.curObj("Description"),System.String)
        End Get
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The InstallDate property is datetime value indicating when the object was installed. A lack of a value does not indicate that the object is not installed."), _
     TypeConverter(GetType(WMIValueTypeConverter))> _
    Public ReadOnly Property InstallDate() As System.DateTime
        Get
            ' A null InstallDate is reported as DateTime.MinValue; callers who must tell a real
            ' date from a missing one check IsInstallDateNull.
            If (Not Me.curObj("InstallDate") Is Nothing) Then
                Return ToDateTime(CType(Me.curObj("InstallDate"),System.String))
            Else
                Return System.DateTime.MinValue
            End If
        End Get
    End Property

    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInstallDateNull() As Boolean
        Get
            ' Drives ShouldSerializeInstallDate, which the property grid uses through
            ' WMIValueTypeConverter to show "[null]" instead of DateTime.MinValue.
            If (Me.curObj("InstallDate") Is Nothing) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Name property defines the label by which the object is known. When subclassed, the Name property can be overridden to be a Key property.")> _
    Public ReadOnly Property Name() As System.String
        Get
            Return CType(Me.curObj("Name"),System.String)
        End Get
    End Property

    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Status property is a string indicating the current status of the object. Various operational and non-operational statuses can be defined. Operational statuses are ""OK"", ""Degraded"" and ""Pred Fail"". ""Pred Fail"" indicates that an element may be functioning properly but predicting a failure in the near future. An example is a SMART-enabled hard drive. Non-operational statuses can also be specified. These are ""Error"", ""Starting"", ""Stopping"" and ""Service"". The latter, ""Service"", could apply during mirror-resilvering of a disk, reload of a user permissions list, or other administrative work. Not all such work is on-line, yet the managed element is neither ""OK"" nor in one of the other states.")> _
    Public ReadOnly Property Status() As System.String
        Get
            Return CType(Me.curObj("Status"),System.String)
        End Get
    End Property

    <Browsable(true)> _
    Public Sub CommitObject()
        ' Put writes the bound object's current values back to WMI; for embedded objects nothing
        ' is sent because no bound object exists.
        If Not (Me.isEmbedded) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds a key path from keyAppID: "abc" gives
    ''' root\CimV2:Win32_DCOMApplication.AppID="abc". The value is placed between quotes, with
    ''' backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAppID As String) As String
        Dim strPath As String = "root\CimV2:Win32_DCOMApplication"
        ' Backslashes are doubled before quotes are escaped, so the backslash added in front of
        ' each quote is not doubled again: a"b becomes "a\"b".
        strPath = String.Concat(strPath, String.Concat(".AppID=", String.Concat("""", String.Concat(keyAppID.Replace("\", "\\").Replace("""", "\"""), """"))))
        Return strPath
    End Function

    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A path whose ClassName matches, ignoring case, passes without any round trip to WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Otherwise the object the path names is fetched and its own class data is checked, so
            ' this branch needs the target to be reachable.
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the ancestor classes, so an object of any class derived from
            ' Win32_DCOMApplication is accepted.
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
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
        End If
        Return false
    End Function

    <Browsable(true)> _
    Public Shared Function CreateInstance() As DCOMApplication
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' A set StaticScope wins; otherwise a new scope is pointed at root\CimV2.
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put.
        Return New DCOMApplication(tmpMgmtClass.CreateInstance)
    End Function

    <Browsable(true)> _
    Public Sub Delete()
        ' Removes the bound instance from WMI.
        PrivateLateBoundObject.Delete
    End Sub

    ''' <summary>
    ''' Expects the 25-character DMTF layout: year in characters 0-3, then month, day, hour, minute
    ''' and second in two characters each, character 14 not read, microseconds in 15-20, the offset
    ''' sign in 21 and offset minutes in 22-24; a field of asterisks keeps the DateTime.MinValue
    ''' part (year 1, month 1, day 1, zero time).
    ''' </summary>
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As System.DateTime
        Dim year As Integer = System.DateTime.MinValue.Year
        Dim month As Integer = System.DateTime.MinValue.Month
        Dim day As Integer = System.DateTime.MinValue.Day
        Dim hour As Integer = System.DateTime.MinValue.Hour
        Dim minute As Integer = System.DateTime.MinValue.Minute
        Dim second As Integer = System.DateTime.MinValue.Second
        Dim ticks As Long = 0
        Dim dmtf As String = dmtfDate
        Dim tempDate As System.DateTime = System.DateTime.MinValue
        Dim tempString As String
        Dim caughtException As Exception
        tempString = String.Empty
        ' Null, empty and any length other than 25 are all rejected with
        ' ArgumentOutOfRangeException.
        If ((dmtf Is Nothing) = true) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length = 0) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        If (dmtf.Length <> 25) Then
            Throw New System.ArgumentOutOfRangeException
        End If
        ' Any parse failure inside this block is turned into ArgumentOutOfRangeException by the
        ' Catch below, so callers see one exception type.
        Try 
            tempString = dmtf.Substring(0, 4)
            If (Not (tempString = "****") = true) Then
                year = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(4, 2)
            If (Not (tempString = "**") = true) Then
                month = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(6, 2)
            If (Not (tempString = "**") = true) Then
                day = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(8, 2)
            If (Not (tempString = "**") = true) Then
                hour = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(10, 2)
            If (Not (tempString = "**") = true) Then
                minute = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(12, 2)
            If (Not (tempString = "**") = true) Then
                second = Integer.Parse(tempString)
            End If
            tempString = dmtf.Substring(15, 6)
            If (Not (tempString = "******") = true) Then
                ' Six digits of microseconds times 10 give ticks: "000500" becomes 5000 ticks,
                ' half a millisecond.
                ticks = (Long.Parse(tempString) * 10)
            End If
            ' Integer.Parse accepts a leading minus, so a field like "-1" parses and must be
            ' rejected here.
            If (((year < 0) _
                        OrElse ((month < 0) _
                        OrElse ((day < 0) _
                        OrElse ((hour < 0) _
                        OrElse ((minute < 0) _
                        OrElse ((minute < 0) _
                        OrElse ((second < 0) OrElse (ticks < 0)))))))) = true) Then
                Throw New System.ArgumentOutOfRangeException
            End If
        Catch e As System.Exception
            caughtException = e
            Throw New System.ArgumentOutOfRangeException
        End Try
        ' Built outside the Try, so out-of-range values such as month 13 reach the caller as the
        ' DateTime constructor's own ArgumentOutOfRangeException.
        tempDate = New System.DateTime(year, month, day, hour, minute, second, 0)
        tempDate = tempDate.AddTicks(ticks)
        ' The local offset is taken for this particular date, so daylight-saving periods use the
        ' offset in force then.
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset(tempDate)
        Dim utcOffset As Integer = 0
        Dim offsetToBeAdjusted As Long = 0
        Dim offsetMins As Long = (tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute)
        ' Only the three offset digits are tested for wildcards; with "***" the value is returned
        ' as written, without any shift.
        tempString = dmtf.Substring(22, 3)
        If (Not (tempString = "***") = true) Then
            ' The four characters include the sign, so "+060" parses to 60 and "-300" to -300.
            tempString = dmtf.Substring(21, 4)
            Try 
                utcOffset = Integer.Parse(tempString)
            Catch e As System.Exception
                caughtException = e
                Throw New System.ArgumentOutOfRangeException
            End Try
            ' Moves the value from the string's offset to the local one: a "+060" string read
            ' where the local offset is 120 minutes gains 60 minutes.
            offsetToBeAdjusted = (offsetMins - utcOffset)
            tempDate = tempDate.AddMinutes(offsetToBeAdjusted)
        End If
        Return tempDate
    End Function
    
    ''' <summary>
    ''' Produces the same 25-character layout ToDateTime reads, stamped with the local UTC offset of
    ''' the given date.
    ''' </summary>
    Public Shared Function ToDmtfDateTime(ByVal [date] As System.DateTime) As String
        Dim utcString As String = String.Empty
        Dim tempString As String
        Dim tempTimeSpan As System.TimeSpan = System.TimeZone.CurrentTimeZone.GetUtcOffset([date])
        Dim offsetMins As Long = (tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute)
        ' An offset beyond 999 minutes cannot fit three digits, so the date is converted to UTC
        ' and marked "+000" instead.
        If (System.Math.Abs(offsetMins) > 999) Then
            [date] = [date].ToUniversalTime
            utcString = "+000"
        Else
            If (tempTimeSpan.Ticks >= 0) Then
                ' Positive offsets are written as minutes with a plus sign: 60 minutes gives
                ' "+060".
                utcString = String.Concat("+", (tempTimeSpan.Ticks / System.TimeSpan.TicksPerMinute).ToString.PadLeft(3, "0"))
            Else
                tempString = offsetMins.ToString
                ' The minus sign is stripped from the string form before padding and then put
                ' back: -300 minutes gives "-300", -30 gives "-030".
                utcString = String.Concat("-", tempString.Substring(1, (tempString.Length - 1)).PadLeft(3, "0"))
            End If
        End If
        tempString = [date].Year.ToString.PadLeft(4, "0")
        tempString = String.Concat(tempString, [date].Month.ToString.PadLeft(2, "0"))
        tempString = String.Concat(tempString, [date].Day.ToString.PadLeft(2, "0"))
        tempString = String.Concat(tempString, [date].Hour.ToString.PadLeft(2, "0"))
        tempString = String.Concat(tempString, [date].Minute.ToString.PadLeft(2, "0"))
        tempString = String.Concat(tempString, [date].Second.ToString.PadLeft(2, "0"))
        tempString = String.Concat(tempString, ".")
        ' The same date truncated to whole seconds; subtracting its ticks leaves only the
        ' sub-second part.
        Dim dtTemp As System.DateTime = New System.DateTime([date].Year, [date].Month, [date].Day, [date].Hour, [date].Minute, [date].Second, 0)
        ' Ticks beyond the whole second, times 1000 / 10000, are microseconds (ticks / 10).
        ' 1,234,567 ticks gives 123456: the integer division drops the remainder.
        Dim microsec As Long = ((([date].Ticks - dtTemp.Ticks) * 1000) \ System.TimeSpan.TicksPerMillisecond)
        Dim strMicrosec As String = microsec.ToString
        ' Keeps the microseconds field at most six characters wide so the total length stays 25.
        If (strMicrosec.Length > 6) Then
            strMicrosec = strMicrosec.Substring(0, 6)
        End If
        tempString = String.Concat(tempString, strMicrosec.PadLeft(6, "0"))
        tempString = String.Concat(tempString, utcString)
        Return tempString
    End Function

    ''' <summary>
    ''' Found by name by the component model; returning False makes WMIValueTypeConverter display
    ''' "[null]" for an InstallDate that is absent.
    ''' </summary>
    Private Function ShouldSerializeInstallDate() As Boolean
        If (Me.IsInstallDateNull = false) Then
            Return true
        End If
        Return false
    End Function

    Public Shared Function GetInstances() As DCOMApplicationCollection
        ' The CType casts pick the scope-and-options overload, since two bare Nothing arguments
        ' would match several overloads.
        Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As DCOMApplicationCollection
        ' A Nothing condition means no WHERE clause and Nothing selectedProperties means all
        ' properties, as SelectQuery treats them.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties() As String) As DCOMApplicationCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Enumerates every instance of the class through ManagementClass.GetInstances, with no filter.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As DCOMApplicationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath()
        mgmtPath.ClassName = "Win32_DCOMApplication"
        ' The class path always names root\CimV2, whatever scope is used.
        mgmtPath.NamespacePath = "root\CimV2"
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            ' Default options ask for locatable results, so each returned object carries the path
            ' data needed to save or delete it later.
            enumOptions.EnsureLocatable = True
        End If
        Return New DCOMApplicationCollection(tmpMgmtClass.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As DCOMApplicationCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As DCOMApplicationCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Runs a WQL SELECT on Win32_DCOMApplication; condition becomes the WHERE clause and
    ''' selectedProperties the column list.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As DCOMApplicationCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_DCOMApplication", condition, selectedProperties))
        ' Fresh options are always used here, with EnsureLocatable set so results can be saved or
        ' deleted.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New DCOMApplicationCollection(ObjectSearcher.Get)
    End Function

    ''' <summary>
    ''' ExpandableObjectConverter lets a property grid expand these values under SystemProperties.
    ''' </summary>
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        ''' <summary>
        ''' Shares the object passed in by the owning DCOMApplication; it is never replaced, even
        ''' when the owner's Path changes.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Each getter reads one double-underscore WMI system property and casts it; a
                ' missing property fails in the indexer.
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
                ' The ancestor class names, nearest first, the same array CheckIfProperClass
                ' searches.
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
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Forwards every operation to the default converter for the wrapped type, changing only
    ''' ConvertTo for values that should not be serialized.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' Keeps the default converter for the given type; for InstallDate that is the DateTime
            ' converter.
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
            If (Not (context) Is Nothing) Then
                ' ShouldSerializeValue consults the owner's ShouldSerialize method, so a null
                ' InstallDate is shown as "[null]" instead of DateTime.MinValue.
                If Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
                    Return "[null]"
                End If
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ''' <summary>
    ''' A wrapper over a ManagementObjectCollection that hands out DCOMApplication objects instead
    ''' of raw ManagementObjects.
    ''' </summary>
    Public Class DCOMApplicationCollection
        Implements System.Collections.ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub

        ''' <summary>
        ''' After the raw copy, each copied slot is replaced in place by a DCOMApplication wrapping the
        ''' object it held.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim cnt As Integer = 0
            cnt = index
            ' Runs from index for Count slots; the array's element type must accept both
            ' ManagementObject and DCOMApplication, such as Object, since both are stored in it in
            ' turn.
            Do While (cnt < (index + Me.ObjectCollection.Count))
                array.SetValue(New DCOMApplication(CType(array.GetValue(cnt),System.Management.ManagementObject)), cnt)
                cnt = (cnt + 1)
            Loop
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
                ' Returns the wrapper itself rather than the inner collection's SyncRoot, so
                ' locking on it does not lock the inner collection.
                Return Me
            End Get
        End Property

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the inner enumerator, so each item is converted only when Current is read.
            Return New DCOMApplicationEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        Public Class DCOMApplicationEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Call Me.ObjectEnumerator.Reset
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new DCOMApplication is built on every read of Current, so two reads of the
                    ' same item give two distinct wrappers over one ManagementObject.
                    Return New DCOMApplication(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property

        End Class

    End Class

End Class
