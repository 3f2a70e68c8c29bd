' Exposes one video controller reported by WMI as typed read-only properties, and lists the video
' controllers of a machine. The parameterless GetInstances passes Nothing for scope and options,
' and the full overload fills in defaults, binds the Win32_VideoController class in root\CimV2 and
' wraps its instances in a VideoControllerCollection. Its enumerator builds each VideoController
' only when Current is read, and that constructor rejects any object that CheckIfProperClass does
' not accept.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

''' <summary>
''' Wraps one Win32_VideoController WMI object (a video controller), with the members that the system information
''' report reads. Every property reads through curObj; a value WMI does not hold reads as
''' Nothing for strings and dates and as 0 or False for numbers and booleans.
''' </summary>
Public Class VideoController
	Inherits System.ComponentModel.Component
	
	'Private variable to hold the COM object.
	Private PrivateLateBoundObject As System.Management.ManagementObject
	
	'The current WMI object used
	Private curObj As System.Management.ManagementBaseObject
	
	'Namespace path where the class is created.
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
	'Name of the class.
	Private Shared CreatedClassName As String = "Win32_VideoController"
	
	'Scope used by GetInstances when it is given none; Nothing means a new local root\CimV2 scope.
	Private Shared statMgmtScope as System.Management.ManagementScope = Nothing
	
	'The parameterless constructor. It leaves the object unbound, with no path.
	Public Sub New()
		MyBase.New()
		' With no scope, path or options the object is not tied to any instance; curObj shares its
		' reference because the properties read only curObj.
		PrivateLateBoundObject = New System.Management.ManagementObject(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
		curObj = PrivateLateBoundObject
	End Sub
	
	'This constructor wraps an object that an enumeration returned.
	Public Sub New(ByVal theObject as System.Management.ManagementObject)
		MyBase.New()
		' Checking first means a mismatched object throws before it can be stored in either field.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	Public ReadOnly Property AdapterRAM() As System.UInt32
		Get
			' A null AdapterRAM reads as 0, the same as a stored 0, so 0 does not prove the value
			' was present.
			If (curObj("AdapterRAM") Is Nothing) Then
				Return CType(0, System.UInt32)
			Else
				' Conversion goes through the Visual Basic runtime, so any numeric value from 0 to
				' 4294967295 converts, not only a boxed UInt32.
				Return CType(curObj("AdapterRAM"),System.UInt32)
			End If
		End Get
	End Property
	
	Public ReadOnly Property Caption() As String
		Get
			Return CStr(curObj("Caption"))
		End Get
	End Property
	
	Public ReadOnly Property Description() As String
		Get
			Return CStr(curObj("Description"))
		End Get
	End Property
	
	Public ReadOnly Property DeviceID() As String
		Get
			Return CStr(curObj("DeviceID"))
		End Get
	End Property
	
	Public ReadOnly Property Name() As String
		Get
			Return CStr(curObj("Name"))
		End Get
	End Property
	
	Public ReadOnly Property NumberOfColorPlanes() As System.UInt16
		Get
			' NumberOfColorPlanes and VideoMemoryType keep the same missing-means-0 rule and
			' return the raw number without translating it.
			If (curObj("NumberOfColorPlanes") Is Nothing) Then
				Return CType(0, System.UInt16)
			Else
				Return CType(curObj("NumberOfColorPlanes"),System.UInt16)
			End If
		End Get
	End Property
	
	Public ReadOnly Property PNPDeviceID() As String
		Get
			Return CStr(curObj("PNPDeviceID"))
		End Get
	End Property
	
	Public ReadOnly Property Status() As String
		Get
			Return CStr(curObj("Status"))
		End Get
	End Property
	
	Public ReadOnly Property SystemName() As String
		Get
			Return CStr(curObj("SystemName"))
		End Get
	End Property
	
	Public ReadOnly Property VideoMemoryType() As System.UInt16
		Get
			If (curObj("VideoMemoryType") Is Nothing) Then
				Return CType(0, System.UInt16)
			Else
				Return CType(curObj("VideoMemoryType"),System.UInt16)
			End If
		End Get
	End Property
	
	Public ReadOnly Property VideoProcessor() As String
		Get
			Return CStr(curObj("VideoProcessor"))
		End Get
	End Property
	
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		Dim count As Integer
		' A case-insensitive invariant-culture match on __CLASS returns True at once;
		' "WIN32_VIDEOCONTROLLER" passes too.
		If ((Not (theObj) Is Nothing) _
					AndAlso (String.Compare(CStr(theObj("__CLASS")), CreatedClassName, True, CultureInfo.InvariantCulture) = 0)) Then
			Return True
		Else
			' When __CLASS differs, the ancestor names in __DERIVATION are searched, so a subclass
			' instance is accepted.
			Dim ancestors As System.Array = CType(theObj("__DERIVATION"), System.Array)
			If Not (ancestors Is Nothing) Then
				count = 0
				' The scan ends at the first matching ancestor; with Win32_VideoController as the
				' third entry it returns when count is 2, and an empty or missing array gives
				' False.
				Do While count < ancestors.Length
					If (String.Compare(CStr(ancestors.GetValue(count)), CreatedClassName, True, CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					count = (count + 1)
				Loop
			End If
		End If
		Return false
	End Function
	
	'Enumerator implementation to enable instances retrieval using 'foreach' statement.
	Public Shared Function GetInstances() as VideoControllerCollection
		return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function
	
	Public Shared Function GetInstances(ByVal mgmtScope as System.Management.ManagementScope, ByVal enumOptions as System.Management.EnumerationOptions) as VideoControllerCollection
		If (mgmtScope Is Nothing) Then
			' A caller's scope wins, then statMgmtScope, then a fresh scope set to root\CimV2.
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = CreatedWmiNamespace
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' The path fixes both the class and root\CimV2 regardless of the scope chosen above.
		Dim pathObj as System.Management.ManagementPath = New System.Management.ManagementPath
		pathObj.ClassName = CreatedClassName
		pathObj.NamespacePath = CreatedWmiNamespace
		Dim clsObject as System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' Only missing options are replaced, with ones that set EnsureLocatable; supplied options
		' are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			enumOptions.EnsureLocatable = true
		End If
		' No VideoController is built here; wrappers are made one by one as enumeration reads
		' Current.
		return New VideoControllerCollection(clsObject.GetInstances(enumOptions))
	End Function
	
	'Enumerator implementation.
	Public Class VideoControllerCollection
		Implements IEnumerable
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			ObjectCollection = objCollection
		End Sub
		
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' A new underlying enumerator is taken on each call, so separate loops run
			' independently.
			return New VideoControllerEnumerator(ObjectCollection.GetEnumerator())
		End Function
		
		Public Class VideoControllerEnumerator
			Implements System.Collections.IEnumerator
			
			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
			
			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				ObjectEnumerator = objEnum
			End Sub
			
			Public ReadOnly Property Current() As Object Implements IEnumerator.Current
				Get
					' A fresh wrapper is built on each read, so repeated reads of Current give
					' distinct objects; the class check can throw here, and the Object result
					' needs converting to VideoController.
					Return New VideoController(CType(ObjectEnumerator.Current, ManagementObject))
				End Get
			End Property
			
			Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
				' This enumerator holds no position of its own; advancing and resetting act on the
				' WMI enumerator.
				Return ObjectEnumerator.MoveNext
			End Function
			
			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				ObjectEnumerator.Reset
			End Sub
		End Class
	End Class
End Class
