' Wraps one instance of the WMI class Win32_LogicalFileAuditing in the root\CimV2 namespace as a
' designer-friendly component. A bound instance comes from a scope, path and options, from an
' existing ManagementObject, or from an embedded ManagementBaseObject. Every constructor checks
' the class through CheckIfProperClass before storing the object in curObj, which all property
' getters read from. CommitObject writes back through Put, and Delete removes the instance, but
' only the non-embedded path has a ManagementObject to act on. The shared GetInstances and
' CreateInstance methods pick a scope in this order: the explicit one, then the shared
' StaticScope, then a new root\CimV2 scope. Results are wrapped in LogicalFileAuditingCollection,
' whose enumerator creates a LogicalFileAuditing wrapper per item as it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization

Public Class LogicalFileAuditing
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same object as curObj, giving typed access to the double-underscore WMI system
    ''' properties.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the path-based and ManagementObject constructors and left Nothing for embedded
    ''' instances, which is why Scope, Path and CommitObject test isEmbedded first.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object passed to the ManagementBaseObject constructor; it has no scope or path of
    ''' its own.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object every property getter reads, pointing at either PrivateLateBoundObject or
    ''' embeddedObj; it is Nothing until a constructor has passed its class check.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' Becomes True only after the embedded constructor has validated its argument.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace used by CreateInstance when no StaticScope is set.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback class name for ManagementClassName, and the class CreateInstance instantiates.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_LogicalFileAuditing"
    
    ''' <summary>
    ''' Shared by every caller of this class, so setting StaticScope changes the scope later
    ''' GetInstances and CreateInstance calls use when none is passed.
    ''' </summary>
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    #Region "Constructors"
    
    ''' <summary>
    ''' A Nothing path skips the class check and yields an unbound ManagementObject.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        ' ConstructPath gives a path whose class name is Win32_LogicalFileAuditing, so the class
        ' check in the main constructor succeeds on the name comparison alone. A Nothing key
        ' throws before the main constructor runs.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(LogicalFileAuditing.ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(LogicalFileAuditing.ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    ''' <summary>
    ''' Runs the class check before creating the object. Because curObj is still Nothing at that
    ''' point, ManagementClassName returns "Win32_LogicalFileAuditing" for the comparison.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (Not (path) Is Nothing) Then
            ' When the path names another class, CheckIfProperClass builds a ManagementObject for
            ' the path and inspects its __CLASS and __DERIVATION, so a subclass path is accepted
            ' and an unrelated one throws ArgumentException.
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions) <> true) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' Both fields point at the same object, so getters and write-back methods see the same
        ' state.
        curObj = PrivateLateBoundObject
    End Sub
    
    '''This allows you to create an instance of the object from an existing ManagementObject.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts the object if its class or any of its ancestors is Win32_LogicalFileAuditing. A
        ' Nothing argument throws NullReferenceException inside the check.
        If (Me.CheckIfProperClass(CType(theObject, ManagementBaseObject)) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''This allows you to create an instance of the
    '''object from an existing embedded ManagementBaseObject.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Validation comes first; on failure no field refers to the object. PrivateLateBoundObject
        ' stays Nothing for this kind of instance.
        If (Me.CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Set last, so isEmbedded is True only for an object that passed the check.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    #End Region
    
    #Region "ReadOnly Properties"
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' A constant; it does not read the wrapped object's actual namespace.
            Return "root\CimV2"
        End Get
    End Property
    
    '''Property returns the name of the WMI class used.
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the live object's __CLASS and falls back to the constant when there is no
            ' object, no ClassPath, or an empty class name. For example, it returns
            ' "Win32_LogicalFileAuditing" during construction and the subclass name for a wrapped
            ' subclass object.
            Dim strRet As String = CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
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
            ' Nothing is possible only if no constructor has completed.
            Return PrivateSystemProperties
        End Get
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns whichever object backs this wrapper, embedded or not.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            ' Embedded instances report no scope, and the setter ignores assignments for them.
            If (Not (isEmbedded) = true) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Not (isEmbedded) = true) Then
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '''Property returns the Path of WMI object.
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            If (Not (isEmbedded) = true) Then
                ' Embedded instances report a Nothing path.
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Not (isEmbedded) = true) Then
                ' Validates the new path against the class before assigning it. The Nothing scope
                ' and options mean any fallback lookup uses defaults; for embedded instances the
                ' assignment is silently dropped.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Reads the shared field that GetInstances and CreateInstance fall back to.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''Gets a value indicating whether the property 'AuditedAccessMask' is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsAuditedAccessMaskNull() As Boolean
        Get
            ' Lets callers tell a missing value from a real zero, since AuditedAccessMask returns
            ' 0 for both.
            If (curObj("AuditedAccessMask") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("Bit flags specifying what activities are audited"),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property AuditedAccessMask() As UInt32
        Get
            ' A null value maps to 0. The If operator's fallback below is a boxed UInt32 zero,
            ' which gives the same result.
            If (curObj("AuditedAccessMask") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(If(curObj("AuditedAccessMask"), System.Activator.CreateInstance(GetType(UInt32))),UInt32)
        End Get
    End Property
    
    '''Gets the corresponding value of property 'guidInheritedObjectType'.
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The guid of the type of object this object inherits from")>  _
    Public ReadOnly Property GuidInheritedObjectType() As String
        Get
            ' Returns Nothing when the WMI value is null.
            Return CType(curObj("GuidInheritedObjectType"),String)
        End Get
    End Property
    
    '''Gets the corresponding value of property 'guidObjectType'.
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The guid of the type of object the security settings are applied to")>  _
    Public ReadOnly Property GuidObjectType() As String
        Get
            Return CType(curObj("GuidObjectType"),String)
        End Get
    End Property
    
    '''Gets a value indicating whether the property 'Inheritance' is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsInheritanceNull() As Boolean
        Get
            ' Distinguishes a null Inheritance from a stored 0.
            If (curObj("Inheritance") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("Bit flags specifying how the audit policies are inherited")>  _
    Public ReadOnly Property Inheritance() As UInt32
        Get
            ' A null value is reported as 0, the same as a stored zero.
            If (curObj("Inheritance") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            End If
            Return CType(If(curObj("Inheritance"), System.Activator.CreateInstance(GetType(UInt32))),UInt32)
        End Get
    End Property
    
    '''Gets the corresponding value of property 'SecuritySetting'.
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The security settings of the file/directory object -- CANNOT BE ENUMERATED")>  _
    Public ReadOnly Property SecuritySetting() As ManagementPath
        Get
            ' The stored reference string is wrapped in a fresh ManagementPath on each call, so
            ' editing the returned path does not change the object.
            If (Not (curObj("SecuritySetting")) Is Nothing) Then
                Return New ManagementPath(curObj("SecuritySetting").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''Gets the corresponding value of property 'Trustee'.
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("An entry on the object's SACL")>  _
    Public ReadOnly Property Trustee() As ManagementPath
        Get
            ' Same pattern as SecuritySetting: a new ManagementPath per call, or Nothing when
            ' unset.
            If (Not (curObj("Trustee")) Is Nothing) Then
                Return New ManagementPath(curObj("Trustee").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''Gets a value indicating whether the property 'Type' is null.
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsTypeNull() As Boolean
        Get
            ' Needed because Type maps null to Audit_success, so its getter alone cannot show a
            ' missing value.
            If (curObj("Type") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The type of access specified for the trustee")>  _
    Public ReadOnly Property Type() As TypeValues
        Get
            ' Null becomes 0, which is Audit_success. A stored 1 becomes Audit_failure, and any
            ' other integer casts to an unnamed enum value without error.
            If (curObj("Type") Is Nothing) Then
                Return CType(System.Convert.ToInt32(0),TypeValues)
            End If
            Return CType(System.Convert.ToInt32(curObj("Type")),TypeValues)
        End Get
    End Property
    
    #End Region
    
    #Region "Private helper methods"
    
    ''' <summary>
    ''' A fast case-insensitive, invariant-culture name comparison; for example,
    ''' "win32_logicalfileauditing" matches. Otherwise it defers to the ancestry check on a
    ''' ManagementObject built from the same scope, path and options, which reads the object's
    ''' system properties.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(CType(New ManagementObject(mgmtScope, path, OptionsParam), ManagementBaseObject))
        End If
    End Function
    
    '''This method is private for internal use. Checks if the current class has
    '''inherited from another class and will return true if the path of the
    '''management object is consistent with the derived classes as well
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' Accepts the object when its own class matches, or when any entry of __DERIVATION (its
        ' ancestor list) does. A subclass whose ancestry includes Win32_LogicalFileAuditing
        ' therefore passes.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        End If
        
        ' A Nothing theObj gets past the first test and throws NullReferenceException on this
        ' read.
        Dim ancestorArray As Array = CType(theObj("__DERIVATION"),Array)
        If (Not (ancestorArray) Is Nothing) Then
            Dim i As Integer = 0
            For i = 0 To (ancestorArray.Length - 1)
                If (String.Compare(CType(ancestorArray.GetValue(i),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                    Return true
                End If
            Next
        End If
        Return false
    End Function
    
    #End Region
    
    #Region "ShouldSerialize functions"

    '''Returns whether the value of the property 'AuditedAccessMask' should be serialized.
    Private Function ShouldSerializeAuditedAccessMask() As Boolean
        ' Found by name through the ComponentModel ShouldSerialize convention.
        ' WMIValueTypeConverter.ConvertTo relies on it through
        ' PropertyDescriptor.ShouldSerializeValue to show a null value as empty text.
        If (Me.IsAuditedAccessMaskNull = False) Then
            Return true
        End If
        Return false
    End Function

    '''Returns whether the value of the property 'Inheritance' should be serialized.
    Private Function ShouldSerializeInheritance() As Boolean
        ' Same convention as ShouldSerializeAuditedAccessMask, keyed on IsInheritanceNull.
        If (Me.IsInheritanceNull = False) Then
            Return true
        End If
        Return false
    End Function

    '''Returns whether the value of the property 'Type' should be serialized.
    Private Function ShouldSerializeType() As Boolean
        ' Same convention, keyed on IsTypeNull.
        If (Me.IsTypeNull = False) Then
            Return true
        End If
        Return false
    End Function
    
    #End Region
    
    #Region "Methods"

    <Browsable(true)>  _
    Public Sub CommitObject()
        ' An embedded instance has no ManagementObject to Put, so the call does nothing.
        If ((isEmbedded) = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''Constructs the object path.
    Private Shared Function ConstructPath(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath) As String
        ' Builds a full object path from the two key references. With paths whose ToString
        ' gives S and T, the result is
        ' "root\CimV2:Win32_LogicalFileAuditing.SecuritySetting="S",Trustee="T"", with
        ' backslashes and quotes inside S and T escaped. A Nothing key
        ' throws NullReferenceException at ToString.
        Dim strPath As String = "root\CimV2:Win32_LogicalFileAuditing"
        ' Backslashes must be doubled before quotes are escaped; reversing the order would double
        ' the backslash added in front of each quote.
        strPath = (strPath + (".SecuritySetting=""" + keySecuritySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Trustee=""" + keyTrustee.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    #End Region
    
    #Region "GetInstances"
    
    '''Enumerates all the instances of the WMI class.
    Public Shared Function GetInstances() As LogicalFileAuditingCollection
        ' Delegates to the EnumerationOptions overload, which enumerates through ManagementClass
        ' rather than a query.
        Return LogicalFileAuditing.GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
    '''Enumerates all the instances of the WMI class for the input condition.
    Public Shared Function GetInstances(ByVal condition As String) As LogicalFileAuditingCollection
        ' The condition becomes the WHERE clause of the SelectQuery built in the three-argument
        ' overload.
        Return LogicalFileAuditing.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''Enumerates all the instances of the WMI class for the input selectedProperties.
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalFileAuditingCollection
        ' Nothing as the condition means no WHERE clause, so only the listed properties of every
        ' instance are fetched.
        Return LogicalFileAuditing.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''Enumerates all the instances of the WMI class for the input condition and selectedProperties.
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileAuditingCollection
        Return LogicalFileAuditing.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalFileAuditingCollection
        ' Scope resolution order: the explicit argument, then StaticScope, then a new root\CimV2
        ' scope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_LogicalFileAuditing"
        pathObj.NamespacePath = "root\CimV2"
        ' The class path is fixed to this namespace and class, so the scope contributes only the
        ' machine and connection settings.
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' Default options set EnsureLocatable so each returned object carries a path, which Path,
        ' CommitObject and Delete on the wrappers need. Caller-supplied options are used as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New LogicalFileAuditingCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''Enumerates all the instances of the WMI class for the input condition.
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalFileAuditingCollection
        ' Passes Nothing for selectedProperties, so all properties are returned.
        Return LogicalFileAuditing.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''Enumerates all the instances of the WMI class for the input selectedPropertiess.
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalFileAuditingCollection
        Return LogicalFileAuditing.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    ''' <summary>
    ''' Same scope fallback as the EnumerationOptions overload, but enumeration runs through a WQL
    ''' SelectQuery.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalFileAuditingCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' For example, condition "Type = 1" with no selected properties queries SELECT * FROM
        ' Win32_LogicalFileAuditing WHERE Type = 1.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalFileAuditing", condition, selectedProperties))
        ' Callers of this overload cannot supply options; EnsureLocatable is always on.
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New LogicalFileAuditingCollection(ObjectSearcher.Get)
    End Function
    
    #End Region
    
    #Region "Creation and Deletion methods"
    
    '''Creates an instance of the WMI class.
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As LogicalFileAuditing
        ' Uses StaticScope when set, otherwise a new scope on CreatedWmiNamespace; there is no
        ' explicit-scope overload.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = LogicalFileAuditing.CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(LogicalFileAuditing.CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The new instance exists only in memory until CommitObject calls Put. It passes the
        ' ManagementObject constructor's check through its __CLASS.
        Return New LogicalFileAuditing(tmpMgmtClass.CreateInstance)
    End Function
    
    '''Deletes the WMI object
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance from WMI through the late-bound object.
        PrivateLateBoundObject.Delete
    End Sub
    
    #End Region
    
    '''Collection class that holds multiple objects of the class
    Public Class LogicalFileAuditingCollection
        Implements ICollection
        
        ''Private variable to hold the collection
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub
        
        '''Returns the number or objects within the object collection
        <Browsable(false)>  _
        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Delegates to the underlying ManagementObjectCollection.
                Return ObjectCollection.Count
            End Get
        End Property
        
        '''Returns whether access to the collection is synchronized
        <Browsable(false)>  _
        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                Return ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <Browsable(false)>  _
        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Returns this wrapper, not the underlying collection's sync root.
                Return Me
            End Get
        End Property
        
        '''The ICollection interface requires that we implement CopyTo
        '''CopyTo provides the ability to copy the objects within
        '''a collection into an array
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' The raw ManagementObjects are copied first, then every copied slot of the array is
            ' replaced in place by a LogicalFileAuditing wrapper. The array's element type
            ' must therefore accept LogicalFileAuditing, or SetValue throws
            ' InvalidCastException.
            ObjectCollection.CopyTo(array, index)
            ' Walks exactly the slots just filled. With index 2 and three objects, it replaces
            ' slots 2, 3 and 4.
            Dim count As Integer = 0
            count = index
            Do While (count < (index + ObjectCollection.Count))
                array.SetValue(New LogicalFileAuditing(CType(array.GetValue(count),ManagementObject)), count)
                count = (count + 1)
            Loop
        End Sub
        
        '''Returns an enumerator that can iterate through a collection.
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' Wraps the WMI enumerator so callers receive LogicalFileAuditing items.
            Return New LogicalFileAuditingEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '''Inner class to support the walking of the collection
        Public Class LogicalFileAuditingEnumerator
            Implements IEnumerator
            
            ''' <summary>
            ''' Supplies the raw ManagementObject positions that Current wraps.
            ''' </summary>
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            '''Returns the current LogicalFileAuditing
            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read, so two reads of Current at one position
                    ' give distinct wrappers over the same ManagementObject.
                    Return New LogicalFileAuditing(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '''Resets the enumerator to the beginning of the collection.
            Public Sub Reset() Implements IEnumerator.Reset
                ' Delegates to the WMI enumerator.
                ObjectEnumerator.Reset
            End Sub
            
            '''Increments the enumerator and returns a boolean
            '''to indicate whether we are advanced past the
            '''end of the collection
            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Advancing and the end-of-collection result come straight from the WMI
                ' enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
        End Class
    End Class
    
    '''TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' The converter for the property's own value type; every member except ConvertTo forwards
        ''' to it unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            ' ComponentModel passes the property type to this constructor when it creates the
            ' converter named in a TypeConverter attribute, for example UInt32 for
            ' AuditedAccessMask.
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
            ' When the property's ShouldSerialize method reports a null WMI value, the converter
            ' shows empty text instead of the 0 the getter returns. Without a context it always
            ' delegates to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''ManagementSystemProperties singleton class which provides access to the
    '''system properties.
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' May be either a bound ManagementObject or an embedded ManagementBaseObject; each getter
        ''' reads it directly on access.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' A null value casts to 0 because of the late-bound CType.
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
                ' Read live from the object on each access, like the other system properties.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor list, in the form CheckIfProperClass searches, returned as a string
                ' array.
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
                ' Null when the object has no path, for example an instance from CreateInstance
                ' that has not been committed.
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
    
    '''enumeration for value type Type
    Public Enum TypeValues
        
        ''' <summary>
        ''' The value Type reports both for a stored 0 and for a null value.
        ''' </summary>
        Audit_success = 0
        
        ''' <summary>
        ''' The value Type reports for a stored 1.
        ''' </summary>
        Audit_failure = 1
    End Enum
End Class
