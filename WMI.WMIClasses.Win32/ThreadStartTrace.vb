' Wraps one Win32_ThreadStartTrace object from the root\CimV2 WMI namespace in a typed component
' whose properties read and write the WMI values by name. The constructors attach either a live
' ManagementObject, built from scope, path and options or passed in, or a path-less
' ManagementBaseObject marked as embedded. curObj points at whichever one is in use, and every
' typed property goes through it. Writable properties and Reset methods call Put right away only
' when the object is not embedded and AutoCommit is True; otherwise changes stay local until
' CommitObject. The static GetInstances and CreateInstance pick a scope from the argument, then
' the shared StaticScope, then a new root\CimV2 scope, and wrap their results in
' ThreadStartTraceCollection, which turns each ManagementObject into a wrapper as it is enumerated
' or copied.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
imports System.Reflection

'''<summary>The Win32_ThreadStartTrace WMI class represents a thread start event.</summary>
Public Class ThreadStartTrace
	Inherits System.ComponentModel.Component
	
	''' <summary>
	''' These are Shared constants for the namespace and class name. CreateInstance uses them, and
	''' ManagementClassName falls back to the class name when no object supplies one.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	Private Shared CreatedClassName As String = "Win32_ThreadStartTrace"
	
	''' <summary>
	''' Built over the same object curObj points to, it gives read-only access to the
	''' double-underscore WMI system properties.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	
	''' <summary>
	''' Set only by the scope/path constructor and the ManagementObject constructor. It stays
	''' Nothing for embedded wrappers, which is why Scope, Path, the setters and CommitObject all
	''' test isEmbedded first.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	''' <summary>
	''' When True, each property setter and Reset method writes the whole object back with Put at
	''' once. When False, changes stay in memory until CommitObject.
	''' </summary>
	Private AutoCommitProp As Boolean = true
	
	''' <summary>
	''' Holds a ManagementBaseObject handed in directly. It has no path of its own, so changes to it
	''' are never written to WMI by this class.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Every typed property reads and writes through this field. It points at
	''' PrivateLateBoundObject or embeddedObj, never both.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	
	''' <summary>
	''' Becomes True only in the ManagementBaseObject constructor. It makes Scope and Path return
	''' Nothing, ignores their setters and suppresses every Put.
	''' </summary>
	Private isEmbedded As Boolean = false
	
	''' <summary>
	''' This is Shared by all instances in the process. When it is set, it replaces the default
	''' root\CimV2 scope in every GetInstances overload that gets no scope, and in CreateInstance.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	Public Sub New()
		' With no path, the class check is skipped and an unbound ManagementObject is created.
		Me.New(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing,System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing,System.Management.ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' The class check runs only when a path is given. A path naming another class whose object
	''' does not derive from Win32_ThreadStartTrace raises ArgumentException before any field is
	''' set.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New
		If ((path Is Nothing)  _
					= false) Then
			' curObj is still Nothing here, so ManagementClassName returns the constant class name
			' for this comparison. If the path's class name differs, the check binds a temporary
			' object to read its __CLASS and __DERIVATION.
			If (CheckIfProperClass(mgmtScope, path, getOptions) = false) Then
				Throw New System.ArgumentException("Class name does not match.")
			End If
		End If
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Accepts an object whose __CLASS is Win32_ThreadStartTrace, or whose __DERIVATION lists it.
	''' An instance of a derived class therefore passes through the derivation loop.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New
		If CheckIfProperClass(theObject) = true Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' The result is embedded. Writes only change this in-memory object, and Scope and Path read as
	''' Nothing.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
		MyBase.New
		If CheckIfProperClass(theObject) = true Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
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
			' Reads __CLASS from the live object, so a wrapper around a derived class reports the
			' derived name. The constant is kept when there is no object, no class path, or an
			' empty or null __CLASS.
			If curObj Is Nothing = false Then
				If curObj.ClassPath Is Nothing = false Then
					strRet = CType(curObj("__CLASS"),String)
					If ((strRet Is Nothing)  _
								Or (strRet = String.Empty)) Then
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
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			Return curObj
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no scope: the getter returns Nothing and the setter drops the
			' value.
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
	
	<Browsable(true)>  _
	Public Property Path() As System.Management.ManagementPath
		Get
			' Path is Nothing for embedded wrappers, as with Scope.
			If (isEmbedded = false) Then
				Return PrivateLateBoundObject.Path
			Else
				Return Nothing
			End If
		End Get
		Set
			' The new path is checked against the class before it is assigned. For embedded
			' objects the value is ignored and no check runs.
			If (isEmbedded = false) Then
				' Scope and options are passed as Nothing. If the class names differ, the
				' temporary object used for the check is bound without this wrapper's current
				' Scope.
				If (CheckIfProperClass(Nothing, value, Nothing) = false) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				PrivateLateBoundObject.Path = value
			End If
		End Set
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			' Setting this on any use changes the scope of every later static query and
			' CreateInstance in the process.
			Return ThreadStartTrace.statMgmtScope
		End Get
		Set
			ThreadStartTrace.statMgmtScope = value
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsProcessIDNull() As Boolean
		Get
			' Each IsXxxNull property pairs with a typed getter that returns 0 for null. Callers
			' need it to tell a missing value apart from a real zero.
			If (curObj("ProcessID") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), DescriptionAttribute("The ProcessID property contains the process identifier of the process to which the" & _ 
			" thread belongs."), Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ProcessID() As UInteger
		Get
			If (curObj("ProcessID") Is Nothing) Then
				' A null ProcessID reads as 0 here.
				Return System.Convert.ToUInt32(0)
			Else
				' DirectCast only unboxes and does no conversion, so the stored value must already
				' be a UInteger.
				Return DirectCast(curObj("ProcessID"), UInteger)
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property SECURITY_DESCRIPTOR() As Byte()
		Get
			' No null check is done, so a null SECURITY_DESCRIPTOR comes back as Nothing rather
			' than an empty array.
			Return CType(curObj("SECURITY_DESCRIPTOR"),Byte())
		End Get
		Set
			' The value is stored on curObj first. With AutoCommit on a non-embedded object, the
			' whole object is then written back at once.
			curObj("SECURITY_DESCRIPTOR") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				' Any exception from Put leaves the setter after the local value has already
				' changed.
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStackBaseNull() As Boolean
		Get
			If (curObj("StackBase") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true), DescriptionAttribute("The StackBase property indicates the base address of the thread's stack."), TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property StackBase() As UInt64
		Get
			' A null StackBase reads as 0, the same as a real zero address.
			If (curObj("StackBase") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("StackBase"), UInt64)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStackLimitNull() As Boolean
		Get
			If (curObj("StackLimit") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), DescriptionAttribute("The StackBase property indicates the limit of the thread's stack."), Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property StackLimit() As UInt64
		Get
			' A null StackLimit reads as 0; IsStackLimitNull distinguishes the two.
			If (curObj("StackLimit") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("StackLimit"), UInt64)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsStartAddrNull() As Boolean
		Get
			If (curObj("StartAddr") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public Property StartAddr() As UInt64
		Get
			' A null StartAddr reads as 0; IsStartAddrNull distinguishes the two.
			If (curObj("StartAddr") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("StartAddr"), UInt64)
			End If
		End Get
		Set
			' The UInt64 is boxed into the property and follows the same commit rule as the other
			' setters.
			curObj("StartAddr") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsThreadIDNull() As Boolean
		Get
			If (curObj("ThreadID") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<TypeConverter(GetType(WMIValueTypeConverter)), DescriptionAttribute("The ThreadID property contains the thread identifier of the thread involved in the ev" & _ 
			"ent."), Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property ThreadID() As UInteger
		Get
			' A null ThreadID reads as 0.
			If (curObj("ThreadID") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("ThreadID"), UInteger)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsTIME_CREATEDNull() As Boolean
		Get
			If (curObj("TIME_CREATED") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public Property TIME_CREATED() As UInt64
		Get
			' A null TIME_CREATED reads as 0.
			If (curObj("TIME_CREATED") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("TIME_CREATED"), UInt64)
			End If
		End Get
		Set
			' The raw UInt64 is stored as is; no conversion to a date happens here.
			curObj("TIME_CREATED") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsUserStackBaseNull() As Boolean
		Get
			If (curObj("UserStackBase") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The UserStackBase property indicates the base address of the thread's user-mode "& _ 
			"stack."), TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public ReadOnly Property UserStackBase() As UInt64
		Get
			' A null UserStackBase reads as 0.
			If (curObj("UserStackBase") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("UserStackBase"), UInt64)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsUserStackLimitNull() As Boolean
		Get
			If (curObj("UserStackLimit") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true), TypeConverter(GetType(WMIValueTypeConverter)), DescriptionAttribute("The UserStackLimit property indicates the limit of the thread's user-mod"& _ 
			"e stack."),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property UserStackLimit() As UInt64
		Get
			' A null UserStackLimit reads as 0.
			If (curObj("UserStackLimit") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("UserStackLimit"), UInt64)
			End If
		End Get
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsWaitModeNull() As Boolean
		Get
			If (curObj("WaitMode") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true), TypeConverter(GetType(WMIValueTypeConverter)),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public Property WaitMode() As UInteger
		Get
			' A null WaitMode reads as 0, so IsWaitModeNull is needed to tell it from a stored 0.
			If (curObj("WaitMode") Is Nothing) Then
				Return System.Convert.ToUInt32(0)
			Else
				Return DirectCast(curObj("WaitMode"), UInteger)
			End If
		End Get
		Set
			curObj("WaitMode") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	<Browsable(false),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
	Public ReadOnly Property IsWin32StartAddrNull() As Boolean
		Get
			If (curObj("Win32StartAddr") Is Nothing) Then
				Return true
			Else
				Return false
			End If
		End Get
	End Property
	
	<Browsable(true),  _
	 DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter))>  _
	Public Property Win32StartAddr() As UInt64
		Get
			' A null Win32StartAddr reads as 0.
			If (curObj("Win32StartAddr") Is Nothing) Then
				Return System.Convert.ToUInt64(0)
			Else
				Return DirectCast(curObj("Win32StartAddr"), UInt64)
			End If
		End Get
		Set
			curObj("Win32StartAddr") = value
			If ((isEmbedded = false)  _
						AndAlso (AutoCommitProp = true)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property
	
	''' <summary>
	''' Fast path: the path's class name is compared case-insensitively under invariant culture, so
	''' "win32_threadstarttrace" matches with no WMI call. Otherwise the check binds an object at
	''' the same scope, path and options and tests its class and ancestry.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		If ((path Is Nothing)  _
					= false) Then
			If (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
				Return true
			End If
		End If
		' The property reads in the other overload bind this new object to WMI, so a path that
		' doesn't resolve can fail here.
		Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
	End Function
	
	''' <summary>
	''' Returns True when __CLASS matches, or when any entry of __DERIVATION, the object's list of
	''' ancestor classes, matches. A class deriving from Win32_ThreadStartTrace passes through the
	''' second test.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		If (((theObj Is Nothing) = false)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' Reached when __CLASS differs. A missing __DERIVATION leaves the result False.
			Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),Global.System.Array)
			If (parentClasses Is Nothing = false) Then
				Dim count As Integer = 0
				count = 0
				' The scan stops at the first matching ancestor.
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
	
	''' <summary>
	''' The component model finds ShouldSerializeXxx and ResetXxx methods by name through
	''' reflection. Here False means the WMI value is null, which WMIValueTypeConverter.ConvertTo
	''' turns into an empty string.
	''' </summary>
	Private Function ShouldSerializeProcessID() As Boolean
		If (IsProcessIDNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' A reset stores Nothing, so the property becomes null rather than a zero value. It then
	''' commits under the same rule as the setters.
	''' </summary>
	Private Sub ResetSECURITY_DESCRIPTOR()
		curObj("SECURITY_DESCRIPTOR") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Function ShouldSerializeStackBase() As Boolean
		If (IsStackBaseNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeStackLimit() As Boolean
		If (IsStackLimitNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeStartAddr() As Boolean
		If (IsStartAddrNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Makes StartAddr null again, so IsStartAddrNull turns True and the getter falls back to 0.
	''' </summary>
	Private Sub ResetStartAddr()
		curObj("StartAddr") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Function ShouldSerializeThreadID() As Boolean
		If (IsThreadIDNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeTIME_CREATED() As Boolean
		If (IsTIME_CREATEDNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Makes TIME_CREATED null, then commits when not embedded and AutoCommit is on.
	''' </summary>
	Private Sub ResetTIME_CREATED()
		curObj("TIME_CREATED") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Function ShouldSerializeUserStackBase() As Boolean
		If (IsUserStackBaseNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeUserStackLimit() As Boolean
		If (IsUserStackLimitNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	Private Function ShouldSerializeWaitMode() As Boolean
		If (IsWaitModeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Makes WaitMode null, then commits under the usual rule.
	''' </summary>
	Private Sub ResetWaitMode()
		curObj("WaitMode") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Function ShouldSerializeWin32StartAddr() As Boolean
		If (IsWin32StartAddrNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Makes Win32StartAddr null, then commits under the usual rule.
	''' </summary>
	Private Sub ResetWin32StartAddr()
		curObj("Win32StartAddr") = Nothing
		If ((isEmbedded = false)  _
					AndAlso (AutoCommitProp = true)) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	<Browsable(true)>  _
	Public Sub CommitObject()
		' This is needed after setting properties with AutoCommit False. For embedded wrappers it
		' does nothing.
		If (isEmbedded = false) Then
			PrivateLateBoundObject.Put
		End If
	End Sub
	
	Private Shared Function ConstructPath() As String
		' Joins the namespace and class name in the namespace:class form.
		Return "root\CimV2:Win32_ThreadStartTrace"
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances() As ThreadStartTraceCollection
		' With no scope and no options, the call goes to the enumeration overload, which fills in
		' both defaults.
		Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal condition As String) As ThreadStartTraceCollection
		Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal selectedProperties() As String) As ThreadStartTraceCollection
		Return GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,String), selectedProperties)
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As ThreadStartTraceCollection
		Return GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As ThreadStartTraceCollection
		' The scope is chosen in this order: the explicit argument, then StaticScope, then a new
		' scope on root\CimV2.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
		pathObj.ClassName = "Win32_ThreadStartTrace"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates through the class object instead of a query, so no condition or property list
		' applies.
		Dim mgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' EnsureLocatable is set only when the caller passed no options. Options the caller
		' supplies are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			' EnsureLocatable makes WMI return objects that carry their paths, so the wrappers can
			' later Put or Delete them.
			enumOptions.EnsureLocatable = true
		End If
		Return New ThreadStartTraceCollection(mgmtClass.GetInstances(enumOptions))
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As ThreadStartTraceCollection
		Return GetInstances(mgmtScope, condition, CType(Nothing,String()))
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As ThreadStartTraceCollection
		Return GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
	End Function
	
	'''<summary>Returns a collection of all the instances of the class that resides in the WMI namespace.</summary>
	Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As ThreadStartTraceCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' SelectQuery builds a WQL SELECT from the class, the condition text and the property
		' list. For example, condition "ThreadID = 4" with no property list gives SELECT * FROM
		' Win32_ThreadStartTrace WHERE ThreadID = 4.
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_ThreadStartTrace", condition, selectedProperties))
		Dim searchOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
		' Unlike the enumeration overload, this overload always uses fresh options; callers cannot
		' pass their own.
		searchOptions.EnsureLocatable = true
		ObjectSearcher.Options = searchOptions
		Return New ThreadStartTraceCollection(ObjectSearcher.Get)
	End Function
	
	<Browsable(true)>  _
	Public Shared Function CreateInstance() As ThreadStartTrace
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		' The scope is StaticScope if set; otherwise a new scope on the CreatedWmiNamespace value.
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
		Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
		' The class returns a new unsaved ManagementObject, so the ManagementObject constructor
		' runs and the wrapper is not embedded. The instance exists in WMI only after CommitObject
		' or an auto-committing setter.
		Return New ThreadStartTrace(tmpMgmtClass.CreateInstance)
	End Function
	
	<Browsable(true)>  _
	Public Sub Delete()
		' Deletes the WMI instance at the wrapped object's path; the wrapper itself stays usable
		' only as a local copy.
		PrivateLateBoundObject.Delete
	End Sub
	
	''' <summary>
	''' Wraps lazily: a ManagementObject becomes a ThreadStartTrace only when the enumerator's
	''' Current is read or CopyTo runs.
	''' </summary>
	Public Class ThreadStartTraceCollection
		Implements ICollection
		
		Private ObjectCollection As ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As ManagementObjectCollection)
			MyBase.New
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
				' Returns the wrapper rather than the inner collection's SyncRoot, so locking on
				' it does not lock the ManagementObjectCollection.
				Return Me
			End Get
		End Property
		
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
			' Fills Count slots starting at index. With index 2 and three results, slots 2, 3 and
			' 4 receive objects, and the loop then wraps those same three slots.
			ObjectCollection.CopyTo(array, index)
			Dim i As Integer = index
			Do While (i < (index + ObjectCollection.Count))
				' The array first receives the raw ManagementObject values, and then each
				' copied element is replaced by a wrapper. Its element type must therefore accept
				' both, as an Object array does.
				array.SetValue(New ThreadStartTrace(CType(array.GetValue(i),System.Management.ManagementObject)), i)
				i = (i + 1)
			Loop
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' The enumerator shares the inner collection's enumerator state, wrapping each item
			' only when read.
			Return New ThreadStartTraceEnumerator(ObjectCollection.GetEnumerator)
		End Function
		
		Public Class ThreadStartTraceEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper, so two reads return distinct
					' ThreadStartTrace objects over the same ManagementObject.
					Return New ThreadStartTrace(CType((ObjectEnumerator.Current),System.Management.ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
	
	''' <summary>
	''' Forwards every operation to the converter of the property's own type, except ConvertTo,
	''' which shows an empty string for properties whose ShouldSerialize method reports a null
	''' value.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter
		
		Private baseConverter As System.ComponentModel.TypeConverter
		
		''' <summary>
		''' The component model passes the property's type to this constructor when the converter is
		''' named in a TypeConverter attribute.
		''' </summary>
		Public Sub New(ByVal baseType As System.Type)
			MyBase.New
			' TypeDescriptor supplies the standard converter for the type, such as the UInt64
			' converter for StackBase.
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
			If (context Is Nothing = false) Then
				' ShouldSerializeValue uses the wrapper's ShouldSerializeXxx method when one
				' exists. For example, a null StackBase displays as an empty string instead of the
				' 0 its getter returns.
				If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
					Return ""
				End If
			End If
			' Non-null values, and calls without a context, use the ordinary conversion.
			Return baseConverter.ConvertTo(context, culture, value, destinationType)
		End Function
	End Class
	
	''' <summary>
	''' ExpandableObjectConverter lets a property grid expand SystemProperties into its members.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))>  _
	Public Class ManagementSystemProperties
		
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Keeps the object it was given. Each getter reads the live value at call time, with
			' no caching.
			PrivateLateBoundObject = ManagedObject
		End Sub
		
		<Browsable(true)>  _
		Public ReadOnly Property GENUS() As Integer
			Get
				' Like every getter here, this reads a double-underscore system property by name
				' and casts it to the declared type.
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
				' __DERIVATION is the list of ancestor classes, the same data CheckIfProperClass
				' scans.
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
				' Comes straight from __PATH; it is separate from the outer Path property, which
				' uses the ManagementObject's own path.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class
End Class
