' Wraps one Win32_SecuritySettingAuditing instance from the WMI root\CimV2 namespace as a
' designer-friendly component with typed properties. Each constructor that succeeds leaves curObj
' pointing at the wrapped object, and every property reads through it. That object is either a
' ManagementObject bound by path, which can be written back with Put and deleted, or an embedded
' ManagementBaseObject with no path or scope of its own. Setting SecuritySetting or Trustee
' changes the object in memory and, unless AutoCommit is off or the object is embedded, writes it
' to WMI at once. The shared GetInstances overloads and CreateInstance use the scope passed in,
' else StaticScope, else a new root\CimV2 scope, and return results through
' SecuritySettingAuditingCollection, which wraps each item only when it is read.
' WMIValueTypeConverter and the ShouldSerialize functions let property grids show unset numeric
' values as blank instead of 0.
Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Public Class SecuritySettingAuditing
    Inherits System.ComponentModel.Component	
	
	''' <summary>
	''' System-property view built in each constructor over the same object that curObj points at.
	''' </summary>
	Private PrivateSystemProperties As ManagementSystemProperties
	''' <summary>
	''' Bound object used by Scope, Path, Put and Delete; it stays Nothing when the instance was
	''' built from an embedded ManagementBaseObject.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject
	''' <summary>
	''' When True, the SecuritySetting and Trustee setters call Put right after changing the value;
	''' every constructor sets it to True.
	''' </summary>
	Private AutoCommitProp As Boolean
	Private embeddedObj As System.Management.ManagementBaseObject
	''' <summary>
	''' The object every property reads and writes; it equals PrivateLateBoundObject or embeddedObj
	''' depending on which constructor ran.
	''' </summary>
	Private curObj As System.Management.ManagementBaseObject
	''' <summary>
	''' Becomes True only in the ManagementBaseObject constructor; it makes Scope and Path return
	''' Nothing, makes their setters do nothing, and makes the property setters and CommitObject
	''' skip Put.
	''' </summary>
	Private isEmbedded As Boolean = false
	''' <summary>
	''' Used only by CreateInstance; GetInstances, ConstructPath and OriginatingNamespace spell the
	''' namespace out themselves.
	''' </summary>
	Private Shared CreatedWmiNamespace As String = "root\CimV2"
	''' <summary>
	''' Class that CreateInstance instantiates, and the name ManagementClassName falls back to when
	''' the wrapped object reports no class.
	''' </summary>
	Private Shared CreatedClassName As String = "Win32_SecuritySettingAuditing"
	''' <summary>
	''' Shared by every instance in the program; GetInstances and CreateInstance fall back to it
	''' when no scope is passed, and use a new root\CimV2 scope while it is Nothing.
	''' </summary>
	Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
	
	Public Sub New()
        ' With no path the class check is skipped and the ManagementObject is left unbound, so it
        ' names no instance until Path is set.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(keySecuritySetting As System.Management.ManagementPath, keyTrustee As System.Management.ManagementPath)
        ' ConstructPath quotes both keys into one object path, which still goes through the class
        ' check in the main constructor.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(mgmtScope As System.Management.ManagementScope, keySecuritySetting As System.Management.ManagementPath, keyTrustee As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
	End Sub
	
	Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	Public Sub New(path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
	End Sub
	
	''' <summary>
	''' All path-based constructors end here. The check runs before curObj is set, so
	''' ManagementClassName still returns CreatedClassName, and the path must name
	''' Win32_SecuritySettingAuditing or a class derived from it.
	''' </summary>
	Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyBase.New
		AutoCommitProp = true
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The object is created from the path here; the property reads of later calls work on it.
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
	End Sub
	
	''' <summary>
	''' Wraps an existing bound object, such as one returned by a query; the class check reads its
	''' __CLASS and __DERIVATION, and a mismatch throws ArgumentException instead of wrapping it.
	''' </summary>
	Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
		AutoCommitProp = true
        If CheckIfProperClass(theObject) = true Then
			PrivateLateBoundObject = theObject
			PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
			curObj = PrivateLateBoundObject
		Else
            Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	''' <summary>
	''' For objects that have no address of their own; after this, Scope and Path return Nothing and
	''' writes stay in memory. A ManagementObject argument selects the overload above instead,
	''' because that parameter type is more specific.
	''' </summary>
	Public Sub New(theObject As System.Management.ManagementBaseObject)
        MyBase.New
		AutoCommitProp = true
        If CheckIfProperClass(theObject) = true Then
			embeddedObj = theObject
			PrivateSystemProperties = New ManagementSystemProperties(theObject)
			curObj = embeddedObj
			isEmbedded = true
		Else
            Throw New System.ArgumentException("Class name does not match.")
		End If
	End Sub
	
	<System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property OriginatingNamespace() As String
            Get
                ' Fixed value; it does not read the wrapped object's namespace, which
                ' SystemProperties.NAMESPACE reports.
                Return "root\CimV2"
            End Get
	End Property
	
    <System.ComponentModel.BrowsableAttribute(true),  _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
        Public ReadOnly Property ManagementClassName() As String
            Get
                ' Falls back to CreatedClassName when there is no object, no class path or an
                ' empty __CLASS, and otherwise reports the object's real class, which may be a
                ' derived class. CheckIfProperClass compares against this value, so once an object
                ' is wrapped, a new Path is checked against that object's class.
                Dim strRet As String = CreatedClassName
                If ((Me.curObj Is Nothing)  _
                            = false) Then
                    If ((Me.curObj.ClassPath Is Nothing)  _
                                = false) Then
                        strRet = CType(Me.curObj("__CLASS"),String)
                        If ((strRet Is Nothing)  _
                                    OrElse (strRet = String.Empty)) Then
                            strRet = CreatedClassName
                        End If
                    End If
                End If
                Return strRet
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(true),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property SystemProperties() As ManagementSystemProperties
            Get
                Return Me.PrivateSystemProperties
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(false),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
            Get
                ' Exposes curObj itself, so changes made through it bypass AutoCommit; for a bound
                ' object they reach WMI only when CommitObject or another Put runs.
                Return Me.curObj
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(true),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Scope() As System.Management.ManagementScope
            Get
                ' An embedded object has no scope, so Nothing is returned here and the setter
                ' ignores assignments.
                If (Me.isEmbedded = false) Then
                    Return Me.PrivateLateBoundObject.Scope
                Else
                    Return Nothing
                End If

            End Get
            Set(value As System.Management.ManagementScope)
                If (Me.isEmbedded = false) Then
                    Me.PrivateLateBoundObject.Scope = value
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(false),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property AutoCommit() As Boolean
            Get
                Return Me.AutoCommitProp
            End Get
            Set(value As Boolean)
                Me.AutoCommitProp = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Property Path() As System.Management.ManagementPath
            Get
                If (Me.isEmbedded = false) Then
                    Return Me.PrivateLateBoundObject.Path
                Else
                    Return Nothing
                End If

            End Get
            Set(value As System.Management.ManagementPath)
                If (Me.isEmbedded = false) Then
                    ' The new path must pass the class check against the current object's class
                    ' before it replaces the bound object's path; on a mismatch the exception
                    ' leaves the old path in place.
                    If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                        Throw New System.ArgumentException("Class name does not match.")
                    End If
                    Me.PrivateLateBoundObject.Path = value
                End If
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(true),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Shared Property StaticScope() As System.Management.ManagementScope
            Get
                Return statMgmtScope
            End Get
            Set(value As System.Management.ManagementScope)
                ' Affects every later GetInstances and CreateInstance call that passes no scope,
                ' whichever instance set it.
                statMgmtScope = value
            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(false),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsAuditedAccessMaskNull() As Boolean
            Get
                ' Tells an unset value apart from a real 0, which AuditedAccessMask alone cannot
                ' do; ShouldSerializeAuditedAccessMask relies on it.
                If (Me.curObj("AuditedAccessMask") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If

            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("Bit flags specifying what activities are audited"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public ReadOnly Property AuditedAccessMask() As UInt32
            Get
                ' An unset value reads as 0. DirectCast needs the stored value to be boxed as
                ' exactly UInt32.
                If (Me.curObj("AuditedAccessMask") Is Nothing) Then
                    Return System.Convert.ToUInt32(0)
                Else
                    Return DirectCast(Me.curObj("AuditedAccessMask"), Global.System.UInt32)
                End If

            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("The guid of the type of object this object inherits from"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public ReadOnly Property GuidInheritedObjectType() As String
            Get
                ' Returns Nothing when the property is unset; no default is substituted, unlike
                ' the numeric properties.
                Return CType(Me.curObj("GuidInheritedObjectType"), String)
            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("The guid of the type of object the security settings are applied to"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public ReadOnly Property GuidObjectType() As String
            Get
                Return CType(Me.curObj("GuidObjectType"), String)
            End Get
        End Property

        <System.ComponentModel.BrowsableAttribute(false),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsInheritanceNull() As Boolean
            Get
                ' Tells an unset Inheritance apart from a real 0 for ShouldSerializeInheritance.
                If (Me.curObj("Inheritance") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If

            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("Bit flags specifying how the audit policies are inherited"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public ReadOnly Property Inheritance() As UInt32
            Get
                ' Same pattern as AuditedAccessMask: unset reads as 0, otherwise the boxed UInt32
                ' is unboxed directly.
                If (Me.curObj("Inheritance") Is Nothing) Then
                    Return System.Convert.ToUInt32(0)
                Else
                    Return DirectCast(Me.curObj("Inheritance"), Global.System.UInt32)
                End If

            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("The security settings of an object"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Property SecuritySetting() As System.Management.ManagementPath
            Get
                ' The stored value is an object path string, and each read wraps it in a new
                ' ManagementPath, so changing the returned path does not change this object.
                If (Not (Me.curObj("SecuritySetting")) Is Nothing) Then
                    Return New System.Management.ManagementPath(Me.curObj("SecuritySetting").ToString())
                Else
                    Return Nothing
                End If

            End Get
            Set(value As System.Management.ManagementPath)
                ' Only the path string is stored, so value must not be Nothing. With AutoCommit on
                ' and a bound object, Put writes the whole object immediately; to write both keys
                ' in one Put, turn AutoCommit off first and call CommitObject afterwards.
                Me.curObj("SecuritySetting") = value.Path
                If ((Me.isEmbedded = false)  _
                            AndAlso (Me.AutoCommitProp = true)) Then
                    Me.PrivateLateBoundObject.Put
                End If

            End Set
        End Property

        <System.ComponentModel.DescriptionAttribute("The Win32_SID of the trustee for this audit entry"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Property Trustee() As System.Management.ManagementPath
            Get
                ' Same as SecuritySetting: a new ManagementPath is built from the stored string on
                ' every read.
                If (Not (Me.curObj("Trustee")) Is Nothing) Then
                    Return New System.Management.ManagementPath(Me.curObj("Trustee").ToString())
                Else
                    Return Nothing
                End If

            End Get
            Set(value As System.Management.ManagementPath)
                ' Same rules as the SecuritySetting setter: value must not be Nothing, and Put
                ' runs only for a bound object with AutoCommit on.
                Me.curObj("Trustee") = value.Path
                If ((Me.isEmbedded = false)  _
                            AndAlso (Me.AutoCommitProp = true)) Then
                    Me.PrivateLateBoundObject.Put
                End If

            End Set
        End Property

        <System.ComponentModel.BrowsableAttribute(false),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property IsTypeNull() As Boolean
            Get
                ' The only way to tell an unset Type from Audit_success, because both read as 0
                ' through the Type property.
                If (Me.curObj("Type") Is Nothing) Then
                    Return true
                Else
                    Return false
                End If

            End Get
        End Property

        <System.ComponentModel.DescriptionAttribute("The type of access specified for the trustee"),  _
         System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        <System.ComponentModel.TypeConverterAttribute(GetType(WMIValueTypeConverter))> _
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public ReadOnly Property [Type]() As TypeValues
            Get
                ' An unset Type maps to 0, which is Audit_success. Convert.ToInt32 accepts any
                ' numeric boxing of the stored value; a number other than 0 or 1 still converts
                ' and yields an unnamed TypeValues value.
                If (Me.curObj("Type") Is Nothing) Then
                    Return CType(System.Convert.ToInt32(0), TypeValues)
                Else
                    Return CType(System.Convert.ToInt32((Me.curObj("Type"))),TypeValues)
                End If

            End Get
        End Property

	''' <summary>
	''' First a quick test on the class named in the path, compared case-insensitively with the
	''' invariant culture. If that fails, for example because the path names a derived class, a
	''' ManagementObject is made for the path and its __CLASS and __DERIVATION are checked; that
	''' asks WMI for the object, so the object must exist.
	''' </summary>
	Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
		If ((Not (path) Is Nothing)  _
					AndAlso (System.String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
		End If
	End Function
	
	''' <summary>
	''' Accepts the object when its __CLASS, or any entry of its __DERIVATION ancestor list, equals
	''' ManagementClassName, ignoring case. For example, an object of class X whose __DERIVATION
	''' holds Win32_SecuritySettingAuditing passes, while one with another class and no such
	''' ancestor returns False.
	''' </summary>
	Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
		If ((Not (theObj) Is Nothing)  _
					AndAlso (System.String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
			Return true
		Else
			' __DERIVATION may be Nothing, and then no ancestor can match.
			Dim parentArray As System.Array = CType(theObj("__DERIVATION"),System.Array)
			If (Not (parentArray) Is Nothing) Then
				Dim count As Integer = 0
				count = 0
				Do While (count < parentArray.Length)
					If (System.String.Compare(CType(parentArray.GetValue(count), String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
						Return true
					End If
					count = (count + 1)
				Loop
			End If
			Return false
		End If
	End Function
	
	''' <summary>
	''' Follows the ComponentModel ShouldSerialize naming pattern, so the AuditedAccessMask property
	''' descriptor reaches it through ShouldSerializeValue; WMIValueTypeConverter.ConvertTo then
	''' shows an empty string when it returns False.
	''' </summary>
	Private Function ShouldSerializeAuditedAccessMask() As Boolean
		If (Me.IsAuditedAccessMaskNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Lets the Inheritance descriptor report an unset value as nothing to serialize, the same way
	''' as ShouldSerializeAuditedAccessMask.
	''' </summary>
	Private Function ShouldSerializeInheritance() As Boolean
		If (Me.IsInheritanceNull = false) Then
			Return true
		End If
		Return false
	End Function
	
	''' <summary>
	''' Lets the Type descriptor report an unset value as nothing to serialize, so an unset Type is
	''' not shown as Audit_success.
	''' </summary>
	Private Function ShouldSerializeType() As Boolean
		If (Me.IsTypeNull = false) Then
			Return true
		End If
		Return false
	End Function
	
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Sub CommitObject()
            ' Writes all pending changes of a bound object with Put; for an embedded object it
            ' does nothing, and the changes stay in the in-memory object.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Sub

        ''' <summary>
        ''' For example, keys A and B give
        ''' "root\CimV2:Win32_SecuritySettingAuditing.SecuritySetting="A",Trustee="B"". Each key is
        ''' inserted as a quoted string with its backslashes and quotes escaped, and neither may be Nothing.
        ''' </summary>
        Private Shared Function ConstructPath(keySecuritySetting As System.Management.ManagementPath, keyTrustee As System.Management.ManagementPath) As String
            ' Namespace and class are fixed, and the keys are appended in order: SecuritySetting
            ' first, then Trustee.
            Dim strPath As String = "root\CimV2:Win32_SecuritySettingAuditing"
            ' Backslashes are doubled before quotes are escaped, so the backslash added in front
            ' of each quote is not doubled again; for example a\b"c becomes a\\b\"c.
            strPath = String.Concat(strPath, String.Concat(".SecuritySetting=""", keySecuritySetting.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
            strPath = String.Concat(strPath, String.Concat(",Trustee=""", keyTrustee.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
            Return strPath
        End Function

        ''' <summary>
        ''' Lists every instance with default enumeration options, using the usual scope fallback.
        ''' </summary>
        Public Overloads Shared Function GetInstances() As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
        End Function

        Public Overloads Shared Function GetInstances(condition As String) As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(Nothing, condition, Nothing)
        End Function

        Public Overloads Shared Function GetInstances(selectedProperties() As String) As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(Nothing, Nothing, selectedProperties)
        End Function

        Public Overloads Shared Function GetInstances(condition As String, selectedProperties() As String) As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(Nothing, condition, selectedProperties)
        End Function

        ''' <summary>
        ''' Enumerates the class itself rather than running a query, so every instance comes back
        ''' with all its properties.
        ''' </summary>
        Public Overloads Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As SecuritySettingAuditingCollection
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New System.Management.ManagementScope
                    mgmtScope.Path.NamespacePath = "root\CimV2"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
            pathObj.ClassName = "Win32_SecuritySettingAuditing"
            pathObj.NamespacePath = "root\CimV2"
            Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
            ' The default options set EnsureLocatable so that each returned object carries its
            ' path, which the wrappers' Path, Put and Delete use; options passed in by the caller
            ' are used unchanged.
            If (enumOptions Is Nothing) Then
                enumOptions = New System.Management.EnumerationOptions
                enumOptions.EnsureLocatable = true
            End If
            ' Results are wrapped only when they are enumerated or copied; building the collection
            ' creates no SecuritySettingAuditing objects.
            Return New SecuritySettingAuditingCollection(clsObject.GetInstances(enumOptions))
        End Function

        Public Overloads Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(mgmtScope, condition, Nothing)
        End Function

        Public Overloads Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As SecuritySettingAuditingCollection
            Return SecuritySettingAuditing.GetInstances(mgmtScope, Nothing, selectedProperties)
        End Function

        Public Overloads Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As SecuritySettingAuditingCollection
            ' Same scope fallback as the enumeration overload: the argument, then StaticScope,
            ' then a new root\CimV2 scope.
            If (mgmtScope Is Nothing) Then
                If (statMgmtScope Is Nothing) Then
                    mgmtScope = New System.Management.ManagementScope
                    mgmtScope.Path.NamespacePath = "root\CimV2"
                Else
                    mgmtScope = statMgmtScope
                End If
            End If
            ' SelectQuery builds a WQL select over the class; a Nothing condition adds no WHERE
            ' clause, and Nothing for selectedProperties selects all properties. For example, the
            ' condition "Type = 1" with no property list selects every failure audit entry.
            Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SecuritySettingAuditing", condition, selectedProperties))
            ' Unlike the enumeration overload, this one takes no caller options, and
            ' EnsureLocatable is always set.
            Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
            ObjectSearcher.Options = enumOptions
            Return New SecuritySettingAuditingCollection(ObjectSearcher.Get)
        End Function
	
        ''' <summary>
        ''' Builds a new instance that exists only in memory until Put runs through CommitObject or
        ''' an auto-committing setter. ManagementClass.CreateInstance returns a ManagementObject, so
        ''' the bound constructor is chosen and isEmbedded stays False.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Overloads Shared Function CreateInstance() As SecuritySettingAuditing
            Dim mgmtScope As System.Management.ManagementScope = Nothing
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
            Dim mgmtPath As System.Management.ManagementPath = New ManagementPath(CreatedClassName)
            Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
            Return New SecuritySettingAuditing(tmpMgmtClass.CreateInstance)
        End Function

        <System.ComponentModel.BrowsableAttribute(true)> _
        Public Sub Delete()
            ' Removes from WMI the instance named by the bound object's current path.
            Me.PrivateLateBoundObject.Delete
        End Sub
	
	
	''' <summary>
	''' Read-only ICollection over a ManagementObjectCollection that hands out
	''' SecuritySettingAuditing wrappers instead of raw ManagementObjects.
	''' </summary>
	Public Class SecuritySettingAuditingCollection
		Implements ICollection
		
		Private ObjectCollection As System.Management.ManagementObjectCollection
		
        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns the wrapper itself rather than the underlying collection's SyncRoot, so
                ' locking on it does not lock the underlying collection.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Copies the raw objects first, then replaces each copied slot with a new wrapper. The
        ''' array must therefore accept both types, such as an Object array, and have room for Count
        ''' items from index on; for example, index 2 with 3 items fills slots 2, 3 and 4.
        ''' </summary>
        Public Sub CopyTo(array As Array, index As Integer) Implements ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New SecuritySettingAuditing(CType(array.GetValue(i), System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call wraps a fresh enumerator of the underlying collection.
            Return New SecuritySettingAuditingEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts the ManagementObject enumerator and wraps each item as it is read.
        ''' </summary>
        Public Class SecuritySettingAuditingEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator


            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every call, so two reads of Current return distinct
                    ' wrappers over the same ManagementObject, each with its own AutoCommit
                    ' setting.
                    Return New SecuritySettingAuditing(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset()
            End Sub

        End Class
	End Class
	
    ''' <summary>
    ''' Converter named by the TypeConverterAttribute on the numeric properties. TypeDescriptor
    ''' passes the property's type to the constructor, and every member except ConvertTo forwards to
    ''' that type's default converter.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        Public Sub New(baseType As System.Type)
            MyBase.New
            ' Standard converter for the property type, for example the UInt32 converter for
            ' AuditedAccessMask and Inheritance.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)

        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(context As System.ComponentModel.ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object

            Return Me.baseConverter.CreateInstance(context, dictionary)

        End Function

        Public Overrides Function GetCreateInstanceSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean

            Return Me.baseConverter.GetCreateInstanceSupported(context)

        End Function

        Public Overrides Function GetProperties(context As System.ComponentModel.ITypeDescriptorContext, value As Object, attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection

            Return Me.baseConverter.GetProperties(context, value, attributeVar)

        End Function

        Public Overrides Function GetPropertiesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean

            Return Me.baseConverter.GetPropertiesSupported(context)

        End Function

        Public Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection

            Return Me.baseConverter.GetStandardValues(context)

        End Function

        Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean

            Return Me.baseConverter.GetStandardValuesExclusive(context)

        End Function

        Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean

            Return Me.baseConverter.GetStandardValuesSupported(context)

        End Function

        ''' <summary>
        ''' When the descriptor reports nothing to serialize through the ShouldSerialize functions,
        ''' an empty string is returned instead of converting the placeholder 0, so unset WMI values
        ''' show as blank. Without a context, the value is converted as usual.
        ''' </summary>
        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            If (context Is Nothing = false) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
	
	''' <summary>
	''' Read-only view of the WMI system properties, whose names begin with two underscores, of the
	''' object given to the constructor; ExpandableObjectConverter lets a property grid expand it
	''' under SystemProperties.
	''' </summary>
	<TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
        Public Class ManagementSystemProperties
            Private PrivateLateBoundObject As System.Management.ManagementBaseObject

            Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
                MyBase.New
                ' Keeps a reference to the object, so every read reflects that object's current
                ' values.
                Me.PrivateLateBoundObject = ManagedObject
            End Sub

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property GENUS() As Integer
                Get
                    Return CType(Me.PrivateLateBoundObject("__GENUS"), Global.System.Int32)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property [CLASS]() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property SUPERCLASS() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property DYNASTY() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property RELPATH() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property PROPERTY_COUNT() As Integer
                Get
                    Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Global.System.Int32)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property DERIVATION() As String()
                Get
                    ' Ancestor class names of the object; CheckIfProperClass searches the same
                    ' list when the class itself does not match.
                    Return CType(Me.PrivateLateBoundObject("__DERIVATION"), Global.System.String())
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property SERVER() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property [NAMESPACE]() As String
                Get
                    Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
                End Get
            End Property

            <System.ComponentModel.BrowsableAttribute(true)> _
            Public ReadOnly Property PATH() As String
                Get
                    ' Full object path, including server and namespace; for queried objects,
                    ' GetInstances sets EnsureLocatable so that it is filled in.
                    Return CType(Me.PrivateLateBoundObject("__PATH"), String)
                End Get
            End Property
        End Class
	
	''' <summary>
	''' Values of the Type property; an unset Type also reads as Audit_success (0).
	''' </summary>
	Public Enum TypeValues As Integer
		Audit_success = 0
		Audit_failure = 1
	End Enum
End Class
