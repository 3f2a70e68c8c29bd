' Wraps one Win32_NamedJobObjectLimitSetting instance from the root\CimV2 WMI namespace as a
' designer Component with typed properties for its job limits. Constructors either bind to a
' server object or hold an in-memory ManagementBaseObject. A bound object is built from a key, a
' path or an existing ManagementObject and checked by CheckIfProperClass. In both cases curObj is
' the object every property reads and writes, and setters and Reset methods write it back with Put
' when the object is bound and AutoCommit is on, while CommitObject writes on demand and Delete
' removes the instance. The shared GetInstances and CreateInstance methods take their scope from
' an argument, StaticScope or a local default, and return results through the nested collection,
' which wraps each ManagementObject only when it is copied or enumerated. WMIValueTypeConverter
' and the ShouldSerialize methods work together so that a null WMI value shows as empty text
' rather than 0.
Option Strict Off
Option Explicit On

Imports System.Management
Imports System.ComponentModel
''' <summary>
''' Inheriting Component lets the wrapper sit on a designer surface. The Browsable and
''' DesignerSerializationVisibility attributes on its members decide what the property grid lists,
''' and Hidden keeps WMI values out of generated designer code.
''' </summary>
Public Class NamedJobObjectLimitSetting
	Inherits System.ComponentModel.Component

	''' <summary>
	''' Read only by CreateInstance. ConstructPath, GetInstances and OriginatingNamespace spell out
	''' the same namespace text themselves, so a change of namespace has to be made in each of those
	''' places as well.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' The fallback name in ManagementClassName, and so the name every class check compares against
	''' while curObj is Nothing. CreateInstance also uses it as its class path, while GetInstances
	''' and ConstructPath write the class name out again.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_NamedJobObjectLimitSetting"
	''' <summary>
	''' One scope shared by every instance and every thread. Changing StaticScope affects later
	''' GetInstances and CreateInstance calls everywhere, but not objects that already exist.
	''' </summary>
	Shared statMgmtScope As System.Management.ManagementScope = Nothing
	''' <summary>
	''' Built in every constructor over the same object that curObj points to, and handed out
	''' through SystemProperties.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' The server-bound object that Put, Delete, Scope and Path act on. It stays Nothing for an
	''' embedded wrapper, which is why the setters, the Reset methods and CommitObject check
	''' isEmbedded before calling Put.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	''' <summary>
	''' Defaults to immediate writes. Any assignment to a property of a bound object saves to
	''' WMI unless this is turned off.
	''' </summary>
	Private AutoCommitProp As Boolean = True
	''' <summary>
	''' Set only by the ManagementBaseObject constructor; from then on it is reached through curObj.
	''' </summary>
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' The one object that all typed properties and IsXNull checks go through, whether the wrapper
	''' is bound or embedded. It is Nothing until a constructor assigns it, which is what makes
	''' ManagementClassName fall back to CreatedClassName during the class checks.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' Set to True only by the ManagementBaseObject constructor and never changed afterwards, so a
	''' wrapper stays embedded or bound for its whole life.
	''' </summary>
	Private isEmbedded As Boolean = False

	''' <summary>
	''' Bit flags that combine with Or. For example, Limit_Working_Set Or Limit_Affinity = 1 +
	''' 16 = 17, which enables both the working set and affinity limits.
	''' </summary>
	Public Enum LimitFlagsValues

		''' <summary>
		''' Each value is its own power of two, one bit each, so a flag is tested with And. For
		''' example, (LimitFlags And LimitFlagsValues.Limit_Job_Memory) &lt;&gt; 0 is True for 512,
		''' 513 or 768 and False for 256.
		''' </summary>
		Limit_Working_Set = 1

		Limit_Process_Time = 2

		''' <summary>
		''' Limit_Job_Time (4) and Limit_Preserve_Job_Time (64) are described as not usable
		''' together. This class does not prevent their combined value 68 from being assigned to
		''' LimitFlags.
		''' </summary>
		Limit_Job_Time = 4

		Active_Process_Limit = 8

		Limit_Affinity = 16

		Limit_Priority_Class = 32

		Limit_Preserve_Job_Time = 64

		Limit_Scheduling_Class = 128

		Limit_Process_Memory = 256

		Limit_Job_Memory = 512

		Limit_Die_On_Unhandled_Exception = 1024

		Limit_Breakaway_OK = 2048

		''' <summary>
		''' This is the highest value, so every combination of these flags fits in 13 bits, and the
		''' largest possible LimitFlags value is 1 + 2 + ... + 4096 = 8191.
		''' </summary>
		Silent_Breakaway_OK = 4096

	End Enum

	Public Sub New()
		' All three arguments are Nothing, so the class check is skipped and the object has no
		' path until Path is set.
		Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub

	Public Sub New(ByVal keySettingID As String)
		' Builds the object path from the key, so the instance is looked up by its SettingID
		' in the default scope.
		Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keySettingID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub

	''' <summary>
	''' Does the same key lookup as the single-argument overload, but in the given scope. A Nothing
	''' key fails inside ConstructPath before any WMI work starts. None of the constructors read
	''' StaticScope.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keySettingID As String)
		Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keySettingID)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub

	''' <summary>
	''' Passes Nothing as the scope. The path and the get options go unchanged to the main
	''' constructor, including its class check.
	''' </summary>
	Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub

	''' <summary>
	''' Uses the given scope and path with default get options. The class check in the main
	''' constructor still applies.
	''' </summary>
	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
		Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub

	''' <summary>
	''' Takes a path only. If the path names another class, the class check fetches that object from
	''' the server before the constructor decides whether to throw.
	''' </summary>
	Public Sub New(ByVal path As System.Management.ManagementPath)
		Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub

	Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
		MyBase.New()
		' A null path skips the class check, so the default constructor yields an unbound
		' object with no path. While this runs, curObj is still Nothing, so CheckIfProperClass
		' compares against CreatedClassName.
		If ((Not (path) Is Nothing) _
					AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
			' Reached only for a non-null path whose class name differs and whose fetched object
			' has no __CLASS or __DERIVATION entry equal to the expected name, for example a path
			' to a Win32_Process instance.
			Throw New System.ArgumentException("Class name does not match.")
		End If
		' An object fetched by the class check is not reused. A new ManagementObject is built from
		' the same scope, path and options.
		PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
		PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
		' Must stay after the class check. Until this point curObj is Nothing, so the check above
		' compared against CreatedClassName rather than a name read from an object.
		curObj = PrivateLateBoundObject
	End Sub

	''' <summary>
	''' The wrapper keeps a reference to the caller's ManagementObject, not a copy. Changes made
	''' through the wrapper and through the original object land in the same place, and a Put from
	''' either one writes both sets of changes.
	''' </summary>
	Public Sub New(ByVal theObject As System.Management.ManagementObject)
		MyBase.New()
		' Unlike the path constructor, there is no shortcut on a path name here. The check reads
		' __CLASS and, if needed, __DERIVATION from the object itself.
		If (CheckIfProperClass(theObject) = True) Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
			Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub

	''' <summary>
	''' VB picks this overload only when the argument's static type is ManagementBaseObject. A
	''' ManagementObject argument binds to the overload above. PrivateLateBoundObject stays
	''' Nothing here, so changes stay in memory: setters, Reset methods and CommitObject never
	''' call Put, and Scope and Path return Nothing.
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

	<Browsable(True), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property OriginatingNamespace() As String
		Get
			' This is a constant. It does not reflect the scope the object was actually loaded
			' from.
			Return "root\CimV2"
		End Get
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True)> _
	Public ReadOnly Property ManagementClassName() As String
		Get
			Dim strRet As String = CreatedClassName
			' Falls back to CreatedClassName when there is no object, no class path, or an
			' empty __CLASS. Constructors and CheckIfProperClass therefore always have a name
			' to compare against.
			If (Not (curObj) Is Nothing) Then
				If (Not (curObj.ClassPath) Is Nothing) Then
					' For a bound instance of a subclass this is the subclass name. Later class
					' checks, such as the one in the Path setter, then compare against that
					' subclass rather than Win32_NamedJobObjectLimitSetting.
					strRet = CStr(curObj("__CLASS"))
					If (((strRet Is Nothing) _
								OrElse (strRet = String.Empty)) _
								= True) Then
						strRet = CreatedClassName
					End If
				End If
			End If
			Return strRet
		End Get
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True)> _
	Public ReadOnly Property SystemProperties() As ManagementSystemProperties
		Get
			Return PrivateSystemProperties
		End Get
	End Property

	<Browsable(False), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
		Get
			' Gives direct access to the raw WMI object. Assignments made through it bypass
			' AutoCommit entirely and reach the server only with a later Put from a setter, a
			' Reset method or CommitObject.
			Return curObj
		End Get
	End Property

	<Browsable(True), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Scope() As System.Management.ManagementScope
		Get
			' An embedded object has no scope of its own. Reading Scope returns Nothing, and
			' assigning to it is ignored.
			If (isEmbedded = False) Then
				' For a bound object this is the ManagementObject's own scope. It can differ from
				' StaticScope when the object came from a constructor given an explicit scope.
				Return PrivateLateBoundObject.Scope
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal Value As System.Management.ManagementScope)
			If (isEmbedded = False) Then
				PrivateLateBoundObject.Scope = Value
			End If
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(False)> _
	Public Property AutoCommit() As Boolean
		Get
			Return AutoCommitProp
		End Get
		Set(ByVal Value As Boolean)
			' Only the flag changes here. Switching it back to True does not write the changes
			' made while it was False; they go out with the next setter, Reset method or
			' CommitObject.
			AutoCommitProp = Value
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
		Set(ByVal Value As System.Management.ManagementPath)
			' A new path must name this class or one derived from it, otherwise an
			' ArgumentException is thrown. For embedded objects the assignment is ignored.
			If (isEmbedded = False) Then
				' The check passes Nothing for scope and options. When the new path names another
				' class, the lookup of that path therefore runs with default scope and options,
				' not with this object's Scope.
				If (CheckIfProperClass(Nothing, Value, Nothing) <> True) Then
					Throw New System.ArgumentException("Class name does not match.")
				End If
				' Assigned only after the check succeeds, so a rejected path leaves the old path
				' in place.
				PrivateLateBoundObject.Path = Value
			End If
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True)> _
	Public Shared Property StaticScope() As System.Management.ManagementScope
		Get
			Return statMgmtScope
		End Get
		Set(ByVal Value As System.Management.ManagementScope)
			statMgmtScope = Value
		End Set
	End Property

       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Browsable(False)> _
       Public ReadOnly Property IsActiveProcessLimitNull() As Boolean
           Get
               ' Used by ShouldSerializeActiveProcessLimit, and through it by
               ' WMIValueTypeConverter, to tell an unset value from a stored 0.
               If curObj("ActiveProcessLimit") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<Description("Specifies the active process limit for the job. If you try to associate a process with a job, and this causes the active process count to exceed this limit, the process is terminated and the association fails. Ignored unless LimitFlags specifies Active Process Limit."), _
	 Browsable(True), _
	 TypeConverter(GetType(WMIValueTypeConverter)), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property ActiveProcessLimit() As UInteger
		Get
               If curObj("ActiveProcessLimit") Is Nothing Then
                   Return 0
               End If
               ' A null WMI value reads as 0, the same as a stored 0. Use
               ' IsActiveProcessLimitNull to tell them apart. Every numeric property in this
               ' class follows the same pattern.
               Return CType(curObj("ActiveProcessLimit"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' With AutoCommit on and a bound object, every setter writes the whole object with
			' its own Put. Setting five limits costs five round trips. Set AutoCommit to
			' False, assign the values, then call CommitObject to write once.
			curObj("ActiveProcessLimit") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				' Put sends curObj as a whole. Values changed earlier while AutoCommit was off, or
				' through LateBoundObject, are written here as well.
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsAffinityNull() As Boolean

           Get
               If curObj("Affinity") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<Description("Specifies the processor affinity for all processes associated with the job. The affinity of each thread is set to this value, but threads are free to subsequently set their affinity, as long as it is a subset of the specified affinity mask. Processes cannot set their own affinity mask. Ignored unless LimitFlags specifies Limit Affinity."), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 TypeConverter(GetType(WMIValueTypeConverter)), _
	 Browsable(True)> _
	Public Property Affinity() As UInteger
		Get
			If curObj("Affinity") Is Nothing Then
                   Return 0
			End If
               ' Bit n of the mask allows processor n, so a value of 5 (binary 101) allows
               ' processors 0 and 2. A UInteger mask can cover processors 0 to 31.
               Return CType(curObj("Affinity"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' Assigning Affinity does not touch LimitFlags. The value only matters once
			' Limit_Affinity (16) is also set in LimitFlags, which takes its own assignment and,
			' with AutoCommit on, its own Put.
			curObj("Affinity") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("A short textual description (one-line string) of the CIM_Setting object."), _
	 Browsable(True)> _
	Public ReadOnly Property Caption() As String
		Get
			' Caption has no null fallback, so a null WMI value comes back as Nothing. There is no
			' setter or Reset method for it.
			Return CType(curObj("Caption"), String)
		End Get
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True), _
	 Description("A textual description of the CIM_Setting object.")> _
	Public ReadOnly Property Description() As String
		Get
			' Read-only like Caption; a null value is returned as Nothing.
			Return CType(curObj("Description"), String)
		End Get
	End Property

       <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsJobMemoryLimitNull() As Boolean
           Get
               If curObj("JobMemoryLimit") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

       ''' <summary>
       ''' The value is in KB. For example, a 1 GB job-wide limit is 1,048,576.
       ''' </summary>
       <Description(" Specifies the per-job memory limit in KB. It is ignored unless the LimitFlags specifies the Limit Job Memory value."), _
        TypeConverter(GetType(WMIValueTypeConverter)), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
        Browsable(True)> _
       Public Property JobMemoryLimit() As UInteger
           Get
               If curObj("JobMemoryLimit") Is Nothing Then
                   Return 0
               End If
               Return CType(curObj("JobMemoryLimit"), UInt32)
           End Get
           Set(ByVal Value As UInteger)
               ' The largest value a UInteger holds is 4,294,967,295 KB, just under 4 TB. That is
               ' the highest job-wide limit this property can express.
               curObj("JobMemoryLimit") = Value
               If ((isEmbedded = False) _
                           AndAlso (AutoCommitProp = True)) Then
                   PrivateLateBoundObject.Put()
               End If
           End Set
       End Property

       <Browsable(False), _
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsLimitFlagsNull() As Boolean
           Get
               If curObj("LimitFlags") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	 Browsable(True), _
	 Description("The LimitFlags property indicates the limits that are in effect. One or more of the following limits can be in effect: " & Chr(10) & "Limit Working Set - Causes all processes associated with the job to use the same minimum and maximum working set sizes." & Chr(10) & "Limit Process Time - Establishes a user-mode execution time limit for each currently active process and for all future processes associated with the job." & Chr(10) & "Limit Job Time - Establishes a user-mode execution time limit for the job. This flag cannot be used with Limit Preserve Job Time. " & Chr(10) & "Active Process Limit - Establishes a maximum number of simultaneously active processes associated with the job." & Chr(10) & "Limit Affinity - Causes all processes associated with the job to use the same processor affinity." & Chr(10) & "Limit Priority Class - Causes all processes associated with the job to use the same priority class. " & Chr(10) & "Limit Preserve Job Time - Preserves any job time limits you previously set. As long as this flag is set, you can establish a per-job time limit once, then alter other limits in subsequent calls. This flag cannot be used with Limit Job Time. " & Chr(10) & "Limit Scheduling Class - Causes all processes in the job to use the same scheduling class. " & Chr(10) & "Limit Process Memory - Causes all processes associated with the job to limit their committed memory. When a process attempts to commit memory that would exceed the per-process limit, it fails. If the job object is associated with a completion port, a JOB_OBJECT_MSG_PROCESS_MEMORY_LIMIT message is sent to the completion port. " & Chr(10) & "Limit Job Memory - Causes all processes associated with the job to limit the job-wide sum of their committed memory. When a process attempts to commit memory that would exceed the job-wide limit, it fails. If the job object is associated with a completion port, a JOB_OBJECT_MSG_JOB_MEMORY_LIMIT message is sent to the completion port. " & Chr(10) & "Limit Die On Unhandled Exception - Forces a call to the SetErrorMode function with the SEM_NOGPFAULTERRORBOX flag for each process associated with the job." & Chr(10) & "Limit Breakaway OK - If any process associated with the job creates a child process using the CREATE_BREAKAWAY_FROM_JOB flag while this limit is in effect, the child process is not associated with the job." & Chr(10) & "Silent Breakaway OK - Allows any process associated with the job to create child processes that are not associated with the job. "), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property LimitFlags() As LimitFlagsValues
		Get
			' A null value and an empty set of flags both read as 0 here; IsLimitFlagsNull tells
			' them apart.
			If curObj("LimitFlags") Is Nothing Then
				Return CType(0, LimitFlagsValues)
			End If
               ' Converts whatever integer type WMI boxed the value in to Int32 before casting to
               ' the enum, so the getter does not depend on the boxed type.
               Return CType(System.Convert.ToInt32(curObj("LimitFlags")), LimitFlagsValues)
		End Get
		Set(ByVal Value As LimitFlagsValues)
			' The value replaces all flags at once. To add the job memory limit without losing the
			' others, assign LimitFlags Or Limit_Job_Memory. Starting from 17 (working set and
			' affinity), that gives 17 + 512 = 529.
			curObj("LimitFlags") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsMaximumWorkingSetSizeNull() As Boolean
           Get
               If curObj("MaximumWorkingSetSize") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<Description("Specifies the maximum working set size for all processes associated with the job. Ignored unless LimitFlags specifies Limit Working Set"), _
	 TypeConverter(GetType(WMIValueTypeConverter)), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True)> _
	Public Property MaximumWorkingSetSize() As UInteger
		Get
			If curObj("MaximumWorkingSetSize") Is Nothing Then
                   Return 0
			End If
               Return CType(curObj("MaximumWorkingSetSize"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' Nothing here compares this value with MinimumWorkingSetSize. With AutoCommit on,
			' setting the two sizes one after the other makes two Puts, and the server sees the
			' first before the second arrives. Turning AutoCommit off and calling CommitObject
			' sends both together.
			curObj("MaximumWorkingSetSize") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsMinimumWorkingSetSizeNull() As Boolean
           Get
               If curObj("MinimumWorkingSetSize") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<Browsable(True), _
	 Description("Specifies the minimum working set size for all processes associated with the job. Ignored unless LimitFlags specifies Limit Working Set"), _
	 TypeConverter(GetType(WMIValueTypeConverter)), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property MinimumWorkingSetSize() As UInteger
		Get
			If curObj("MinimumWorkingSetSize") Is Nothing Then
				Return 0
			End If
               Return CType(curObj("MinimumWorkingSetSize"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' Written independently of MaximumWorkingSetSize, with the same concern about sending
			' both sizes in one Put.
			curObj("MinimumWorkingSetSize") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsPerJobUserTimeLimitNull() As Boolean
           Get
               If curObj("PerJobUserTimeLimit") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<Browsable(True), _
	 Description("Specifies the per-job user-mode execution time limit, in 100 nanoseconds. The system adds the current time of the processes associated with the job to this limit. For example, if you set this limit to 1 minute, and the job has a process that has accumulated 5 minutes of user-mode time, the limit actually enforced is 6 minutes."), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 TypeConverter(GetType(WMIValueTypeConverter))> _
	Public Property PerJobUserTimeLimit() As System.UInt64
		Get
			If curObj("PerJobUserTimeLimit") Is Nothing Then
                   Return 0
			End If
               ' The time limits are read as UInt64, unlike the 32-bit limits. Values above
               ' 4,294,967,295 units, about 429.5 seconds, are therefore kept intact.
               Return CType(curObj("PerJobUserTimeLimit"), System.UInt64)
		End Get
		Set(ByVal Value As System.UInt64)
			' The unit is 100 nanoseconds, so one second is 10,000,000 and one minute is
			' 600,000,000.
			curObj("PerJobUserTimeLimit") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsPerProcessUserTimeLimitNull() As Boolean
           Get
               If curObj("PerProcessUserTimeLimit") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	 Browsable(True), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description(" Specifies the per-process user-mode execution time limit, in 100 nanoseconds. It is ignored unless LimitFlags specifies Limit Process Time.The system periodically checks to determine whether each process associated with the job has accumulated more user-mode time than the set limit. If it has, the process is terminated. ")> _
	Public Property PerProcessUserTimeLimit() As System.UInt64
		Get
			If curObj("PerProcessUserTimeLimit") Is Nothing Then
                   Return 0
			End If
               Return CType(curObj("PerProcessUserTimeLimit"), System.UInt64)
		End Get
		Set(ByVal Value As System.UInt64)
			' Uses the same 100-nanosecond unit as PerJobUserTimeLimit, so 30 seconds of user-mode
			' time per process is 300,000,000.
			curObj("PerProcessUserTimeLimit") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsPriorityClassNull() As Boolean
           Get
               If curObj("PriorityClass") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<TypeConverter(GetType(WMIValueTypeConverter)), _
	 Description("Specifies the priority class for all processes associated with the job. Processes and threads cannot modify their priority class. Ignored unless LimitFlags specifies Limit Priority."), _
	 DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True)> _
	Public Property PriorityClass() As UInteger
		Get
			If curObj("PriorityClass") Is Nothing Then
                   Return 0
			End If
               Return CType(curObj("PriorityClass"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' The number is passed to WMI as given. This class defines no names and no range check
			' for priority classes.
			curObj("PriorityClass") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsProcessMemoryLimitNull() As Boolean
           Get
               If curObj("ProcessMemoryLimit") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Browsable(True), _
	 TypeConverter(GetType(WMIValueTypeConverter)), _
	 Description(" Specifies the per-process memory limit in KB. It is ignored unless the LimitFlags specifies the Limit Process Memory.")> _
	Public Property ProcessMemoryLimit() As UInteger
		Get
			If curObj("ProcessMemoryLimit") Is Nothing Then
                   Return 0
			End If
               Return CType(curObj("ProcessMemoryLimit"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			' A per-process limit in KB, so 256 MB is 262,144. It is separate from JobMemoryLimit,
			' which caps the sum across the job, and each has its own LimitFlags bit, 256 and 512.
			curObj("ProcessMemoryLimit") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

       <Browsable(False)> _
       <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
       Public ReadOnly Property IsSchedulingClassNull() As Boolean
           Get
               If curObj("SchedulingClass") Is Nothing Then
                   Return True
               Else
                   Return False
               End If
           End Get
       End Property

	''' <summary>
	''' The 0 to 9 range from the description is not checked here. The value is passed to WMI as
	''' given.
	''' </summary>
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("Specifies the scheduling class for all processes associated with the job. The valid values are 0 to 9. Use 0 for the least favorable scheduling class relative to other threads, and 9 for the most favorable scheduling class relative to other threads. Ignored unless LimitFlags specifies Limit Scheduling Class."), _
	 Browsable(True), _
	 TypeConverter(GetType(WMIValueTypeConverter))> _
	Public Property SchedulingClass() As UInteger
		Get
			If curObj("SchedulingClass") Is Nothing Then
                   Return 0
			End If
               Return CType(curObj("SchedulingClass"), UInt32)
		End Get
		Set(ByVal Value As UInteger)
			curObj("SchedulingClass") = Value
			If ((isEmbedded = False)  _
					AndAlso (AutoCommitProp = True)) Then
				PrivateLateBoundObject.Put
			End If
		End Set
	End Property

	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
	 Description("The identifier by which the job object limit setting instance is known. " & Chr(10) & "As a Kernel object job object names are case sensitive.  Because WMI keys are case insensitive, the name of the named job object must be decorated as follows: a capital letter should be preceded by a backslash.  As a consequence of this convention, 'A' and 'a' are lower case and '\A' and '\a' are upper case."), _
	 Browsable(True)> _
	Public ReadOnly Property SettingID() As String
		Get
			' The key is stored in its decorated form, with a backslash before each capital
			' letter. For example, a job named "MyJob" has the SettingID "\My\Job".
			Return CType(curObj("SettingID"), String)
		End Get
	End Property

	''' <summary>
	''' A path whose class name matches (ignoring case, invariant culture) is accepted without
	''' contacting WMI. Otherwise a ManagementObject is built from the path and its __CLASS is
	''' read, which fetches the instance from the server.
	''' </summary>
	Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
		' ManagementClassName is read here. During construction the path is compared with
		' CreatedClassName, but on a bound wrapper it is compared with the bound object's __CLASS.
		' A path such as root\CimV2:Win32_NamedJobObjectLimitSetting.SettingID="Batch" passes on
		' its class name alone.
		If ((Not (path) Is Nothing)  _
					AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)  _
					= True) Then
			Return True
		Else
			' When the names differ, or the path is Nothing, the object-based overload below
			' decides, using a ManagementObject built from the same scope, path and options.
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function

	''' <summary>
	''' An object passes if its own class or any entry in __DERIVATION (its ancestor classes)
	''' matches, so instances of subclasses are accepted too.
	''' </summary>
	Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
		' Class names are compared ignoring case under the invariant culture, so
		' win32_namedjobobjectlimitsetting is accepted as well.
		If ((Not (theObj) Is Nothing)  _
					AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)  _
					= True) Then
			Return True
		Else
			Dim parents As System.Array
			parents = CType(theObj("__DERIVATION"), System.Array)
			If (Not (parents) Is Nothing) Then
				Dim ancestorIndex As Integer
				ancestorIndex = 0
				' Entries are checked in order and the first match returns. A null __DERIVATION or
				' an empty array falls through to False.
				Do While (ancestorIndex < parents.Length)
					If (String.Compare(CType(parents.GetValue(ancestorIndex), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return True
					End If
					ancestorIndex = (ancestorIndex + 1)
				Loop
			End If
		End If
		Return False
	End Function


	''' <summary>
	''' The designer finds ShouldSerializeX and ResetX by name through reflection, which is why
	''' they work while Private. Renaming a property without renaming this pair breaks that
	''' link. A null WMI value means nothing to serialize.
	''' </summary>
	Private Function ShouldSerializeActiveProcessLimit() As Boolean
		If (Me.IsActiveProcessLimitNull = False) Then
			Return True
		End If
		Return False
	End Function

       ''' <summary>
       ''' Resetting stores null rather than 0, so IsActiveProcessLimitNull becomes True. Like a
       ''' setter, it writes immediately under the same AutoCommit and embedding conditions.
       ''' </summary>
       Private Sub ResetActiveProcessLimit()
           curObj("ActiveProcessLimit") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If
       End Sub

	''' <summary>
	''' Follows the same rule as ShouldSerializeActiveProcessLimit: a null Affinity has nothing to
	''' serialize and shows as empty text in the property grid.
	''' </summary>
	Private Function ShouldSerializeAffinity() As Boolean
		If (Me.IsAffinityNull = False) Then
			Return True
		End If
		Return False
	End Function

       Private Sub ResetAffinity()
           ' Clearing Affinity does not remove Limit_Affinity from LimitFlags if that bit was set;
           ' only this value becomes null.
           curObj("Affinity") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

       End Sub

	Private Function ShouldSerializeJobMemoryLimit() As Boolean
		If (Me.IsJobMemoryLimitNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetJobMemoryLimit()
           ' Clearing JobMemoryLimit does not clear the Limit_Job_Memory bit (512) in LimitFlags.
           ' The two are reset separately, each with its own Put under AutoCommit.
           curObj("JobMemoryLimit") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializeLimitFlags() As Boolean
		If (Me.IsLimitFlagsNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetLimitFlags()
           ' After this, LimitFlags reads 0 and IsLimitFlagsNull is True, while the stored limit
           ' values themselves are left as they were.
           curObj("LimitFlags") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializeMaximumWorkingSetSize() As Boolean
		If (Me.IsMaximumWorkingSetSizeNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetMaximumWorkingSetSize()
           ' Clears only the maximum. MinimumWorkingSetSize keeps its value, and with AutoCommit
           ' on this Put sends the pair in that state.
           curObj("MaximumWorkingSetSize") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializeMinimumWorkingSetSize() As Boolean
		If (Me.IsMinimumWorkingSetSizeNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetMinimumWorkingSetSize()
           curObj("MinimumWorkingSetSize") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializePerJobUserTimeLimit() As Boolean
		If (Me.IsPerJobUserTimeLimitNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetPerJobUserTimeLimit()
           curObj("PerJobUserTimeLimit") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializePerProcessUserTimeLimit() As Boolean
		If (Me.IsPerProcessUserTimeLimitNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetPerProcessUserTimeLimit()
           curObj("PerProcessUserTimeLimit") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializePriorityClass() As Boolean
		If (Me.IsPriorityClassNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetPriorityClass()
           curObj("PriorityClass") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializeProcessMemoryLimit() As Boolean
		If (Me.IsProcessMemoryLimitNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetProcessMemoryLimit()
           curObj("ProcessMemoryLimit") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	Private Function ShouldSerializeSchedulingClass() As Boolean
		If (Me.IsSchedulingClassNull = False) Then
			Return True
		End If
		Return False
	End Function

	Private Sub ResetSchedulingClass()
           curObj("SchedulingClass") = Nothing
           If ((Me.isEmbedded = False) _
                       AndAlso (AutoCommitProp = True)) Then
               PrivateLateBoundObject.Put()
           End If

	End Sub

	<Browsable(True)> _
	Public Sub CommitObject()
		' For embedded objects there is nothing to write to, so this does nothing.
		If (isEmbedded = False) Then
			' Needed after changes made with AutoCommit off or through LateBoundObject; one call
			' sends all of them together.
			PrivateLateBoundObject.Put
		End If
	End Sub

	''' <summary>
	''' Builds the full object path used by the key constructors. The namespace and class text here
	''' must match CreatedWmiNamespace and CreatedClassName.
	''' </summary>
	Private Shared Function ConstructPath(ByVal keySettingID As String) As String
		Dim strPath As String = "root\CimV2:Win32_NamedJobObjectLimitSetting"
		' For keySettingID "Batch" this gives
		' root\CimV2:Win32_NamedJobObjectLimitSetting.SettingID="Batch". The value is inserted
		' between double quotes, with backslashes and quotes escaped.
		strPath = String.Concat(strPath, String.Concat(".SettingID=", String.Concat("""", String.Concat(keySettingID.Replace("\", "\\").Replace("""", "\"""), """"))))
		' For the decorated key \My\Job each backslash is doubled, giving SettingID="\\My\\Job". A
		' double quote in a key becomes \".
		Return strPath
	End Function

	''' <summary>
	''' Wraps the result of a WMI query or class enumeration and presents each element as a
	''' NamedJobObjectLimitSetting. Wrappers are made on demand, in CopyTo and in the enumerator's
	''' Current, not when the collection is built.
	''' </summary>
	Public Class NamedJobObjectLimitSettingCollection
		Implements System.Collections.ICollection

		Private ObjectCollection As System.Management.ManagementObjectCollection


		Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
			MyBase.New
			' Holds the caller's collection by reference. Count, IsSynchronized, CopyTo and
			' enumeration all act on it.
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
				' Returns this wrapper, so locking on SyncRoot does not lock the inner
				' ManagementObjectCollection.
				Return Me
			End Get
		End Property

		''' <summary>
		''' Elements are first copied as raw ManagementObjects, then replaced in place by
		''' wrappers around them.
		''' </summary>
		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			' The inner CopyTo first fills the array with ManagementObjects. The array's element
			' type must therefore accept both ManagementObject and NamedJobObjectLimitSetting, as
			' an Object array does.
			ObjectCollection.CopyTo(array, index)
			Dim nCtr As Integer
			' Covers exactly the slots just filled: for index 2 and a count of 3 it rewraps
			' positions 2, 3 and 4.
			For nCtr = index To (index + ObjectCollection.Count) - 1
				' Each element goes through the ManagementObject constructor, which throws
				' ArgumentException if the element is not of this class or a subclass.
				array.SetValue(New NamedJobObjectLimitSetting(CType(array.GetValue(nCtr), System.Management.ManagementObject)), nCtr)
			Next nCtr
		End Sub

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			' The new enumerator wraps the inner one, so elements are converted one at a time as
			' they are reached.
			Return New NamedJobObjectLimitSettingEnumerator(ObjectCollection.GetEnumerator)
		End Function

		Public Class NamedJobObjectLimitSettingEnumerator
			Implements System.Collections.IEnumerator

			Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

			Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
				MyBase.New
				ObjectEnumerator = objEnum
			End Sub

			Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
				Get
					' Each read of Current builds a new wrapper. Two reads give separate
					' wrappers over the same ManagementObject, and an AutoCommit change on one
					' does not carry to the other.
					Return New NamedJobObjectLimitSetting(CType(ObjectEnumerator.Current, System.Management.ManagementObject))
				End Get
			End Property

			Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
				' Advances the inner enumerator; no wrapper is built until Current is read.
				Return ObjectEnumerator.MoveNext
			End Function

			Public Sub Reset() Implements System.Collections.IEnumerator.Reset
				' Delegates to the inner enumerator, which decides whether a rewind is possible.
				ObjectEnumerator.Reset
			End Sub

		End Class
	End Class


	''' <summary>
	''' Delegates everything to the converter of the property's own type, which is passed in
	''' through the TypeConverter attribute.
	''' </summary>
	Public Class WMIValueTypeConverter
		Inherits TypeConverter

		Private baseConverter As TypeConverter

		Public Sub New(ByVal baseType As Type)
			MyBase.New
			' TypeDescriptor supplies the property's declared type. That is UInt32 for the
			' UInteger limits, UInt64 for the time limits, and LimitFlagsValues for LimitFlags,
			' which gets an EnumConverter.
			baseConverter = TypeDescriptor.GetConverter(baseType)
		End Sub

		Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
			Return baseConverter.CanConvertFrom(context, srcType)
		End Function

		Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
			Return baseConverter.CanConvertTo(context, destinationType)
		End Function

		Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
			' Text typed in the property grid is parsed by the base converter, so "12" becomes 12
			' for a UInteger property.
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

           Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
               ' When the property descriptor reports no value to serialize (the WMI value is
               ' null), the display text is empty instead of the 0 the getter would give. This
               ' keeps unset limits visibly distinct from zero.
               If (context IsNot Nothing) Then
                   If context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False Then
                       Return ""
                   End If
               End If
               ' Values that are not null, and calls with no context, use the base converter, so a
               ' stored 0 still shows as "0".
               Return baseConverter.ConvertTo(context, culture, value, destinationType)
           End Function
	End Class

	''' <summary>
	''' ExpandableObjectConverter lets the property grid open SystemProperties as a nested list of
	''' the WMI system properties below.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
	Public Class ManagementSystemProperties
		''' <summary>
		''' System properties are read from the object on each access, so they follow the
		''' wrapped object rather than holding a snapshot.
		''' </summary>
		Private PrivateLateBoundObject As System.Management.ManagementBaseObject

		Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
			MyBase.New
			' Keeps the reference it is given. Each property reads the matching double-underscore
			' system property from it on every access.
			PrivateLateBoundObject = ManagedObject
		End Sub

		<Browsable(True)> _
		Public ReadOnly Property [GENUS]() As Integer
			Get
				Return CType(PrivateLateBoundObject("__GENUS"),Integer)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [CLASS]() As String
			Get
				Return CType(PrivateLateBoundObject("__CLASS"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [SUPERCLASS]() As String
			Get
				' The direct parent class, which is also the first entry of DERIVATION.
				Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [DYNASTY]() As String
			Get
				Return CType(PrivateLateBoundObject("__DYNASTY"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [RELPATH]() As String
			Get
				' The key-based relative path, such as
				' Win32_NamedJobObjectLimitSetting.SettingID="Batch". Unlike PATH, it carries no
				' server or namespace.
				Return CType(PrivateLateBoundObject("__RELPATH"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [PROPERTY_COUNT]() As Integer
			Get
				Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [DERIVATION]() As String()
			Get
				' __DERIVATION lists ancestor classes from the nearest superclass upward.
				Return CType(PrivateLateBoundObject("__DERIVATION"),String())
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [SERVER]() As String
			Get
				Return CType(PrivateLateBoundObject("__SERVER"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [NAMESPACE]() As String
			Get
				Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
			End Get
		End Property

		<Browsable(True)> _
		Public ReadOnly Property [PATH]() As String
			Get
				' The full path, including server and namespace as well as the class and key.
				Return CType(PrivateLateBoundObject("__PATH"),String)
			End Get
		End Property
	End Class

	''' <summary>
	''' CType(Nothing, ...) on both arguments selects the (scope, EnumerationOptions) overload. Two
	''' bare Nothing arguments would be ambiguous with the (condition, selectedProperties), (scope,
	''' condition) and (scope, selectedProperties) overloads.
	''' </summary>
	Public Shared Overloads Function GetInstances() As NamedJobObjectLimitSettingCollection
		Return GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
	End Function

	Public Shared Overloads Function GetInstances(ByVal condition As String) As NamedJobObjectLimitSettingCollection
		' A single string selects this overload rather than the selectedProperties one. It goes
		' through the WQL searcher with all properties selected.
		Return GetInstances(Nothing, condition, Nothing)
	End Function

	Public Shared Overloads Function GetInstances(ByVal selectedProperties() As String) As NamedJobObjectLimitSettingCollection
		Return GetInstances(Nothing, Nothing, selectedProperties)
	End Function

	Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectLimitSettingCollection
		Return GetInstances(Nothing, condition, selectedProperties)
	End Function

	Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As NamedJobObjectLimitSettingCollection
		' Scope resolution order is the explicit argument, then StaticScope, then a new scope
		' on root\CimV2 of the local machine.
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				' Only the namespace path is set; the rest of the new scope, including the
				' machine, keeps the defaults of a new ManagementScope.
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
		pathObj.ClassName = "Win32_NamedJobObjectLimitSetting"
		pathObj.NamespacePath = "root\CimV2"
		' Enumerates through the class itself rather than a WQL query, so this overload does no
		' filtering and no property selection.
		Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
		' Only a default-built EnumerationOptions gets EnsureLocatable. Options supplied by
		' the caller are used unchanged.
		If (enumOptions Is Nothing) Then
			enumOptions = New System.Management.EnumerationOptions
			' Each returned object then carries the path information that a later Put or
			' Delete needs.
			enumOptions.EnsureLocatable = True
		End If
		Return New NamedJobObjectLimitSettingCollection(clsObject.GetInstances(enumOptions))
	End Function

	''' <summary>
	''' Passes Nothing as selectedProperties, so each matching instance comes back with all of its
	''' properties.
	''' </summary>
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As NamedJobObjectLimitSettingCollection
		Return GetInstances(mgmtScope, condition, Nothing)
	End Function

	''' <summary>
	''' Passes Nothing as the condition, so every instance comes back with only the named properties
	''' filled.
	''' </summary>
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As NamedJobObjectLimitSettingCollection
		Return GetInstances(mgmtScope, Nothing, selectedProperties)
	End Function

	''' <summary>
	''' For example, the condition "LimitFlags &lt;&gt; 0" with selectedProperties {"SettingID",
	''' "LimitFlags"} asks for select SettingID,LimitFlags from Win32_NamedJobObjectLimitSetting
	''' where LimitFlags &lt;&gt; 0.
	''' </summary>
	Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As NamedJobObjectLimitSettingCollection
		If (mgmtScope Is Nothing) Then
			If (statMgmtScope Is Nothing) Then
				mgmtScope = New System.Management.ManagementScope
				mgmtScope.Path.NamespacePath = "root\CimV2"
			Else
				mgmtScope = statMgmtScope
			End If
		End If
		' condition is the WHERE text of a WQL query and may be Nothing to select every
		' instance. When selectedProperties is given, unselected properties come back null, so
		' their getters read 0 and their IsXNull checks report True.
		Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_NamedJobObjectLimitSetting", condition, selectedProperties))
           ' Unlike the class-enumeration overload, callers cannot pass their own
           ' EnumerationOptions here. Every call creates a new set with EnsureLocatable on.
           Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
		enumOptions.EnsureLocatable = True
		ObjectSearcher.Options = enumOptions
		' Get runs the query. Wrapping into NamedJobObjectLimitSetting objects waits until the
		' collection is copied or enumerated.
		Return New NamedJobObjectLimitSettingCollection(ObjectSearcher.Get)
	End Function

	''' <summary>
	''' The new instance exists only in memory until a Put, either from a setter with AutoCommit
	''' on or from CommitObject. SettingID has no setter in this class, so the key must be set
	''' through LateBoundObject before the first write.
	''' </summary>
	<Browsable(True)> _
	Public Shared Function CreateInstance() As NamedJobObjectLimitSetting
		' There is no scope argument. The scope comes from StaticScope when it is set, and
		' otherwise from a new scope on CreatedWmiNamespace.
		Dim mgmtScope As System.Management.ManagementScope = Nothing
		If (statMgmtScope Is Nothing) Then
			mgmtScope = New System.Management.ManagementScope
			mgmtScope.Path.NamespacePath = CreatedWmiNamespace
		Else
			mgmtScope = statMgmtScope
		End If
		Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(CreatedClassName)
		' ManagementClass.CreateInstance returns a ManagementObject, so the ManagementObject
		' constructor is chosen. The wrapper is bound, not embedded, and its setters will Put
		' while AutoCommit is on.
		Return New NamedJobObjectLimitSetting(New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing).CreateInstance())
	End Function

	''' <summary>
	''' Acts on the instance named by Path, so the path must carry the key. Paths from the key
	''' constructors and from GetInstances with EnsureLocatable do.
	''' </summary>
	<Browsable(True)> _
	Public Sub Delete()
		' Removes the instance from the server immediately. The AutoCommit setting has no
		' effect on this.
		PrivateLateBoundObject.Delete
	End Sub

End Class
