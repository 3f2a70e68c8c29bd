' Wraps one Win32_LogicalShareAccess object from WMI and exposes its values as typed, read-only
' properties. The object can be either a live ManagementObject bound to a path or an embedded
' ManagementBaseObject. Every constructor checks the class by name, or through the __DERIVATION
' chain, before storing the object in curObj, and every property getter reads from curObj. The
' isEmbedded flag decides whether Path, Scope and CommitObject reach the underlying
' ManagementObject or do nothing. The shared GetInstances and CreateInstance methods pick a scope
' from their argument, then StaticScope, then a new root\CimV2 scope, and a nested collection and
' enumerator wrap each returned item.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.Globalization
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom




'''<summary>
'''        The AccessMask property of the __ACE class indicates the permissions affected by this __ACE.  This property can be used to express those permission.  For example, for a file the permissions might be: read, execute, write, append, delete.  For a registry key, the permissions to set, get value, create sub keys, enumerate sub keys, notify, create link, delete.
'''        The InheritAccessMask property of the __ACE class defines hows the access defined by the AccessMask property is inherited.  Some of the bits defined in this property overlap with the AccessMask bits.
'''       </summary>
Public Class LogicalShareAccess
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Wraps the same object that curObj holds, so the double-underscore system properties can be
    ''' read. Every constructor that finishes without throwing sets it.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Property which stores the embedded lateBound object    
    Private PrivateLateBoundObject As ManagementObject
    
    ' Property which denotes whether we should implicitly commit changes
    Private AutoCommitProp As Boolean = true

    ' Private property to hold the embedded property object
    Private embeddedObj As ManagementBaseObject

    ' Private property to hold the 'current' object (either <b>embeddedObj</b> or <b>PrivateLateBoundObject</b>)
    Private curObj As ManagementBaseObject

    ' Flag indicating if the object is an embedded object.
    Private isEmbedded As Boolean = false

    ' Static property to hold WMI namespace
    private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Static property to hold name of the WMI class
    private Shared CreatedClassName As String = "Win32_LogicalShareAccess"
    
    ' Static property used for making instances using the CreateInstance method
    private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Passes Nothing for scope, path and options to the main constructor, where a null path skips
    ''' the class check entirely.
    ''' </summary>
    Public Sub New()
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' ConstructPath always produces a path whose class name is this class. That path therefore
    ''' passes the name comparison in CheckIfProperClass without any object being fetched from WMI.
    ''' </summary>
    Public Sub New(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Same as the two-key form, except the new ManagementObject is bound within the given scope.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keySecuritySetting, keyTrustee)), CType(Nothing, ObjectGetOptions))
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

    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' During construction curObj is still Nothing, so ManagementClassName falls back to the
        ' shared class name, and the path's class is compared with it ignoring case. Only a
        ' mismatch makes CheckIfProperClass fetch the object to inspect its __CLASS and
        ' __DERIVATION.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New ArgumentException("Class name does not match.")
        End If
        ' Only the late-bound object is set here. embeddedObj stays Nothing and isEmbedded stays
        ' false, so Path, Scope, CommitObject and Delete all act on this object.
        Me.PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub

    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        ' The object is accepted when its __CLASS matches, or when this class appears among its
        ' superclasses, so instances of derived classes are wrapped too.
        if (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        ' A ManagementObject argument binds to the previous overload at compile time, so only
        ' arguments typed as ManagementBaseObject arrive here. Setting isEmbedded makes the Path
        ' and Scope getters return Nothing and turns their setters and CommitObject into no-ops.
        if (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        Else
            Throw New ArgumentException("Class name does not match.")
        End If
    End Sub

    
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns a fixed string, whatever scope the wrapped object was actually obtained
            ' from.
            Return "root\CimV2"
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the shared class name and replaces it with the object's __CLASS only
            ' when curObj exists, has a class path and gives a non-empty value. During
            ' construction this yields Win32_LogicalShareAccess. Afterwards it yields the wrapped
            ' object's own class, which may be a derived class, and the Path setter's check then
            ' compares against that name.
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

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            ' Returns whichever object is current, late-bound or embedded, so callers can reach
            ' WMI properties this wrapper does not expose.
            Return curObj
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true)>  _
    Public Property Scope() As ManagementScope
        Get
            ' An embedded object has no scope of its own: reading gives Nothing and assigning is
            ' silently dropped.
            if (isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            if (isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property

    <BrowsableAttribute(true)>  _
    Public Property Path() As ManagementPath
        Get
            if (isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For a late-bound object the new path must name the class reported by
            ' ManagementClassName, or ArgumentException is thrown. A name mismatch first causes a
            ' fetch through a ManagementObject built with no scope or options. On an embedded
            ' object the assignment is dropped without any check.
            if (isEmbedded = false) Then
                if (CheckIfProperClass(Nothing, value, Nothing) = false) Then
                    Throw New ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    <BrowsableAttribute(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every instance. GetInstances and CreateInstance use it whenever no
            ' explicit scope is passed, so setting it redirects all later calls.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)>  _
    Public ReadOnly Property IsAccessMaskNull() As Boolean
        Get
            ' Tells a missing value apart from a real zero, because AccessMask returns 0 in both
            ' cases.
            If (curObj("AccessMask") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true), TypeConverterAttribute(GetType(WMIValueTypeConverter)), DescriptionAttribute("Bit flags specifying what permissions are affected")>  _
    Public ReadOnly Property AccessMask() As UInteger
        Get
            If (curObj("AccessMask") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                ' DirectCast only succeeds when the boxed value is exactly UInteger, which matches
                ' a WMI uint32 property.
                Return DirectCast(curObj("AccessMask"),UInteger)
            End If
        End Get
    End Property

    <DescriptionAttribute("The guid of the type of object this object inherits from"), BrowsableAttribute(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GuidInheritedObjectType() As String
        Get
            ' CType of a null property gives Nothing rather than throwing, so an absent GUID reads
            ' as Nothing.
            Return CType(curObj("GuidInheritedObjectType"),String)
        End Get
    End Property

    <BrowsableAttribute(true), DescriptionAttribute("The guid of the type of object the security settings are applied to"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GuidObjectType() As String
        Get
            Return CType(curObj("GuidObjectType"),String)
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)>  _
    Public ReadOnly Property IsInheritanceNull() As Boolean
        Get
            If (curObj("Inheritance") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true), DescriptionAttribute("Bit flags specifying how the access rights are inherited"), TypeConverterAttribute(GetType(WMIValueTypeConverter))>  _
    Public ReadOnly Property Inheritance() As UInteger
        Get
            ' Same null-to-zero rule as AccessMask; use IsInheritanceNull to tell the two cases
            ' apart.
            If (curObj("Inheritance") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return DirectCast(curObj("Inheritance"),UInteger)
            End If
        End Get
    End Property

    <BrowsableAttribute(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DescriptionAttribute("The security settings of the share object")>  _
    Public ReadOnly Property SecuritySetting() As ManagementPath
        Get
            ' The reference is stored as an object path string, and a new ManagementPath is parsed
            ' from it on every read. Changing the returned path does not change the wrapped
            ' object.
            If (Not (curObj("SecuritySetting")) Is Nothing) Then
                Return New ManagementPath(curObj("SecuritySetting").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(true), DescriptionAttribute("An entry on the object's DACL")>  _
    Public ReadOnly Property Trustee() As ManagementPath
        Get
            ' Parsed the same way as SecuritySetting. Together these two references form the key
            ' that ConstructPath builds.
            If (Not (curObj("Trustee")) Is Nothing) Then
                Return New ManagementPath(curObj("Trustee").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), BrowsableAttribute(false)>  _
    Public ReadOnly Property IsTypeNull() As Boolean
        Get
            If (curObj("Type") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property

    <DescriptionAttribute("The type of access specified for the trustee"), TypeConverterAttribute(GetType(WMIValueTypeConverter)), BrowsableAttribute(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property [Type]() As TypeValues
        Get
            If (curObj("Type") Is Nothing) Then
                ' Convert.ToInt32 accepts whichever numeric type WMI boxes, unlike the DirectCast
                ' used for AccessMask. A null maps to 0, which is TypeValues.Set, so check
                ' IsTypeNull to tell a real Set from a missing value.
                Return CType((System.Convert.ToInt32(0)),TypeValues)
            Else
                Return CType((System.Convert.ToInt32(curObj("Type"))),TypeValues)
            End If
        End Get
    End Property

    ' Function checks if the object passed in is a valid representation
    '  of the correct WMI class
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        ' Cheap test first: the path's class name is compared with ManagementClassName, ignoring
        ' case and using invariant culture. Only on a mismatch, such as a path naming a derived
        ' class, does it build a ManagementObject and defer to the object overload, which reads
        ' __CLASS and __DERIVATION from WMI.
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Overloads Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' If __CLASS differs, the superclass list decides. For example, an object of a subclass
        ' whose __DERIVATION contains Win32_LogicalShareAccess passes. One whose __DERIVATION is
        ' Nothing or lacks the name returns false.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim j As Integer
                j = 0
                ' Walks the superclass names in order and returns at the first case-insensitive
                ' match.
                Do While (j < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(j),String), ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    j = (j + 1)
                Loop
            End If
        End If
        Return false
    End Function

    ' Helper functions to set null properties
    Private Function ShouldSerializeAccessMask() As Boolean
        ' The designer and the property grid find this method by name through reflection, so the
        ' property counts as set only when WMI holds a value. WMIValueTypeConverter.ConvertTo
        ' relies on this to show an empty string for nulls.
        If (Me.IsAccessMaskNull = false) Then
            Return true
        End If
        Return false
    End Function

    Private Function ShouldSerializeInheritance() As Boolean
        If (Me.IsInheritanceNull = false) Then
            Return true
        End If
        Return false
    End Function

    Private Function ShouldSerializeType() As Boolean
        ' Same pattern for Type, whose null would otherwise display as Set.
        If (Me.IsTypeNull = false) Then
            Return true
        End If
        Return false
    End Function

    <BrowsableAttribute(true)>  _
    Public Sub CommitObject()
        ' Writes the late-bound object back to WMI with Put. For an embedded object nothing is
        ' written.
        if (isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub

    Private Shared Function ConstructPath(ByVal keySecuritySetting As ManagementPath, ByVal keyTrustee As ManagementPath) As String
        ' Example: keys X and Y give
        ' root\CimV2:Win32_LogicalShareAccess.SecuritySetting="X",Trustee="Y", with
        ' backslashes and quotes inside X and Y escaped. Both keys are
        ' required, because ToString is called on each.
        Dim strPath As String = "root\CimV2:Win32_LogicalShareAccess"
        ' Backslashes must be escaped before quotes. Otherwise the backslash added in front of
        ' each quote would itself be doubled. For example, a\b"c becomes a\\b\"c in this order,
        ' but a\\b\\"c in the reverse order.
        strPath = (strPath + (".SecuritySetting=""" + keySecuritySetting.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = (strPath + (",Trustee=""" + keyTrustee.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function

    Public Overloads Shared Function GetInstances() As LogicalShareAccessCollection
        ' Uses the enumeration overload, so no condition or property list is applied.
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String) As LogicalShareAccessCollection
        ' A Nothing scope is resolved later, from StaticScope or from a new root\CimV2 scope.
        Return GetInstances(Nothing, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal selectedProperties() As String) As LogicalShareAccessCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As LogicalShareAccessCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As LogicalShareAccessCollection
        ' Scope precedence: the explicit argument first, then StaticScope, then a new local scope
        ' pointing at root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ClassObj As ManagementClass
        Dim pathObj As ManagementPath = New ManagementPath()
        pathObj.ClassName = "Win32_LogicalShareAccess"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object rather than through a query, so no WHERE condition
        ' or property list applies on this route.
        ClassObj = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' EnsureLocatable asks WMI to return objects that carry their paths, which the
            ' wrappers need for Path, CommitObject and Delete. Options supplied by the caller are
            ' used as given, and this flag is not forced on them.
            enumOptions.EnsureLocatable = true
        End If
        Return New LogicalShareAccessCollection(ClassObj.GetInstances(enumOptions))
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As LogicalShareAccessCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As LogicalShareAccessCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    Public Overloads Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As LogicalShareAccessCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' SelectQuery turns the condition into the WHERE clause and the property list into the
        ' selected columns. A Nothing condition selects all instances, and a Nothing list selects
        ' all properties.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_LogicalShareAccess", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions()
        ' Unlike the enumeration overload, this one always sets EnsureLocatable and takes no
        ' options from the caller.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New LogicalShareAccessCollection(ObjectSearcher.Get)
    End Function

    <BrowsableAttribute(true)>  _
    Public Shared Function CreateInstance() As LogicalShareAccess
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name, so the namespace comes from the scope. A StaticScope
        ' set to another namespace would look the class up there.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim ClassObj As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The class's CreateInstance returns a ManagementObject, so the ManagementObject
        ' constructor is chosen and the result is late-bound, not embedded. It exists only in
        ' memory until CommitObject calls Put.
        Return New LogicalShareAccess(ClassObj.CreateInstance)
    End Function

    <BrowsableAttribute(true)>  _
    Public Sub Delete()
        ' Deletes, from WMI, the instance addressed by the late-bound object's path.
        Me.PrivateLateBoundObject.Delete
    End Sub

    ''' <summary>
    ''' Adapts a ManagementObjectCollection so that enumeration and CopyTo yield LogicalShareAccess
    ''' wrappers instead of raw ManagementObjects. Count and IsSynchronized come straight from the
    ''' underlying collection.
    ''' </summary>
    Public Class LogicalShareAccessCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Counting a ManagementObjectCollection walks through its results, so this call is
                ' not cheap on large result sets.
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
                ' Returns the wrapper itself, not the underlying collection's sync root, so
                ' locking on it does not lock the ManagementObjectCollection.
                Return Me
            End Get
        End Property

        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ' Works in two passes: the raw ManagementObjects are copied first, then each slot from
            ' index onward is replaced in place by a wrapper. For example, with index 2 and three
            ' results, slots 2, 3 and 4 end up holding LogicalShareAccess objects. The target
            ' array must therefore accept both element types, such as an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To index + ObjectCollection.Count - 1
                array.SetValue(New LogicalShareAccess(CType(array.GetValue(i),ManagementObject)), i)
            Next i
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
            ' The underlying enumerator is wrapped, so For Each over this collection yields
            ' LogicalShareAccess objects.
            Return New LogicalShareAccessEnumerator(ObjectCollection.GetEnumerator())
        End Function

        Public Class LogicalShareAccessEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Builds a new wrapper, with a new class check, on every read. Two reads of
                    ' Current at the same position give distinct wrappers around the same
                    ' ManagementObject.
                    Return New LogicalShareAccess(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class

    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        ''' <summary>
        ''' Obtained from TypeDescriptor for the property's own type, which the designer passes in
        ''' when it creates the converter named by TypeConverterAttribute. Every member except
        ''' ConvertTo delegates to it unchanged.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function CreateInstance(ByVal context As ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return baseConverter.CreateInstance(context, dictionary)
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetCreateInstanceSupported(context)
        End Function

        Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As PropertyDescriptorCollection
            Return baseConverter.GetProperties(context, value, attributeVar)
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
            Return baseConverter.GetStandardValues(context)
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesExclusive(context)
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
            Return baseConverter.GetStandardValuesSupported(context)
        End Function

        Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' ShouldSerializeValue calls the matching private ShouldSerialize method, for example
            ' ShouldSerializeAccessMask. When the WMI property is null it returns false, and the
            ' grid shows blank text instead of the 0 the getter returns.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ' Helper class to handle system properties.
    <TypeConverterAttribute(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Holds the same object as the outer wrapper's curObj. Each property reads one WMI system
        ''' property on demand, so values reflect the object at the time of the read.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject

        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            PrivateLateBoundObject = ManagedObject
        End Sub

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' In Visual Basic, CType of Nothing to Integer gives 0, so an absent value reads
                ' as 0 rather than throwing.
                Return CType(PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' Cast to a string array, whereas CheckIfProperClass reads the same __DERIVATION
                ' value as a plain Array.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property

        <BrowsableAttribute(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Numbers match what the Type getter converts with Convert.ToInt32: 0 reads as Set and 1 as
    ''' Deny, and any other number passes through as an unnamed enum value.
    ''' </summary>
    Public Enum TypeValues
        
        [Set] = 0

        Deny = 1
    End Enum
End Class
