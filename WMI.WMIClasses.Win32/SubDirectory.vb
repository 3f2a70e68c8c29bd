Imports System.ComponentModel
Imports System.Management
Imports System.Globalization

Public Class SubDirectory
    Inherits System.ComponentModel.Component

    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"

    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_SubDirectory"

    ' Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

    ' The ManagementSystemProperties object that will be used to expose system properties.
    Private PrivateSystemProperties As ManagementSystemProperties

    ' The ManagementObject that serves as the base for this class.
    Private PrivateLateBoundObject As System.Management.ManagementObject

    ' The automatic commit behavior for the wrapper class.
    ' true(default) means -> when the object is actually changed commit it automatically.
    ' false means -> WMI won't be called to commit the reflected changes in the underlying object
    ' the client will have to explicitly call a commit method to reflect the changes in to the underlying object.
    Private AutoCommitProp As Boolean

    ' The ManagementBaseObject that serves as the base for Embedded Object properties.
    Private embeddedObj As System.Management.ManagementBaseObject

    ' The current ManagementBaseObject that serves as the base for this class.
    Private curObj As System.Management.ManagementBaseObject

    ' Flag to indicate if the instance represents an embedded object.
    Private isEmbedded As Boolean = False

    ' Below are different overloads of constructors to initialize an instance of the class.
    Public Sub New()
        ' Builds an unbound object with no path, so the class check is skipped. Use
        ' StaticScope or Path to point it somewhere.
        MyClass.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Both keys are combined into one object path by ConstructPath, so neither may be Nothing.
    ''' </summary>
    Public Sub New(keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath)
        MyClass.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(mgmtScope As System.Management.ManagementScope, keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath)
        MyClass.New(mgmtScope, New System.Management.ManagementPath(ConstructPath(keyGroupComponent, keyPartComponent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyClass.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        MyClass.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(path As System.Management.ManagementPath)
        MyClass.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        AutoCommitProp = True
        ' The class check runs before curObj is set, so ManagementClassName still returns the
        ' fixed name "Win32_SubDirectory" here. A Nothing path skips the check entirely and
        ' leaves an unbound object, as the parameterless constructor does.
        If ((path IsNot Nothing) _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' All property reads go through curObj. For objects bound by path or ManagementObject
        ' it is the same instance as PrivateLateBoundObject.
        Me.curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' The object is kept as given, not copied, so changes made through this wrapper are
    ''' visible to other holders of the same object.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New()
        AutoCommitProp = True
        If (CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' An embedded object has no ManagementObject behind it. Scope and Path return Nothing,
    ''' their setters do nothing, and CommitObject does not save.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementBaseObject)
        MyBase.New()
        AutoCommitProp = True
        If (CheckIfProperClass(theObject) = True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ' Property returns the namespace of the WMI class.
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is a fixed value and is never read from the wrapped object, even when the
            ' object came from another scope.
            Return "root\CimV2"
        End Get
    End Property

    ' Property returns the class name of the WMI class.
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String = CreatedClassName
            ' Once an object is wrapped, the name comes from its own __CLASS. For an instance
            ' of a derived class this is the derived name, and later Path checks compare
            ' against it rather than against Win32_SubDirectory.
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"), String)
                    ' An empty or missing __CLASS falls back to the fixed class name, so
                    ' callers never get Nothing from this property.
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    ' Property pointing to an instance of ManagementSystemProperties containing the system properties of the WMI object.
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property

    ' Property returning the underlying lateBound object.
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property

    ' ManagementScope of the object.
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As ManagementScope
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(value As ManagementScope)
            ' Assignments are ignored for embedded objects rather than raising an error.
            If (isEmbedded = False) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    ' Property that allows the user to control the automatic commit behavior of the system.
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set(value As Boolean)
            AutoCommitProp = value
        End Set
    End Property

    ' Property for holding the WMI path of the object.
    <System.ComponentModel.Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The new path is checked with no scope or options. When its class name does
                ' not match by text, the fallback binds it through the default scope.
                If (CheckIfProperClass(Nothing, value, Nothing) <> True) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property

    ' Public static scope property which is used by the various methods.
    ' Sets the ManagementScope that is be used for actions like Save, Delete, GetInstances etc. for objects created using default(parameterless) constructor.
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' This scope is shared by every caller in the process. Changing it affects later
            ' GetInstances and CreateInstance calls that pass no scope of their own.
            Return SubDirectory.statMgmtScope
        End Get
        Set(value As System.Management.ManagementScope)
            SubDirectory.statMgmtScope = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The GroupComponent reference represents the Win32_Directory that contains the p" & _
        "roperties of the parent directory (folder) in this association.")> _
    Public ReadOnly Property GroupComponent() As System.Management.ManagementPath
        Get
            ' The reference is stored as path text. Each read builds a fresh ManagementPath,
            ' so changing the returned path never alters the object. Nothing is returned when
            ' the value is null.
            If (Not (Me.curObj("GroupComponent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("GroupComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
     System.ComponentModel.Description("The PartComponent reference represents the Win32_Directory that contains the su" & _
        "bdirectory (subfolder) part of the association.")> _
    Public ReadOnly Property PartComponent() As System.Management.ManagementPath
        Get
            ' Same rule as GroupComponent: a fresh path on each read, and Nothing when unset.
            If (Not (Me.curObj("PartComponent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj("PartComponent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ' Private method to compare the WMI class names.
    ' Returns true if the classnames match, false otherwise.
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Only the class name written in the path is compared first. When it differs or is
        ' absent, the object is bound through WMI with the given scope and options, and its
        ' __CLASS and __DERIVATION decide. That fallback costs a round trip to the service.
        If ((path IsNot Nothing) _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    ' Private method to compare the WMI class names.
    ' Returns true if the classnames match, false otherwise.
    ' This overload is used by all Constructors to check class names
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        ' Matching is case-insensitive under the invariant culture. It accepts either the
        ' object's own class or any ancestor listed in __DERIVATION. For example, an object
        ' whose __DERIVATION contains "Win32_SubDirectory" passes even though its __CLASS
        ' differs.
        If ((theObj IsNot Nothing) _
                    AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            Dim derivationArray As System.Array = CType(theObj("__DERIVATION"), System.Array)
            If (derivationArray Is Nothing = False) Then
                Dim i As Integer = 0
                For i = 0 To (derivationArray.Length - 1)
                    If (String.Compare(CType(derivationArray.GetValue(i), String), Me.ManagementClassName, True, CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function

    ' Public CommitObject which saves the underlying mgmtObject by invoking Put() against it.
    <System.ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        If (isEmbedded = False) Then
            ' Put saves every current property of the underlying object. AutoCommit is not
            ' consulted here.
            Me.PrivateLateBoundObject.Put()
        End If
    End Sub

    ' Static method which constructs the Path to the object based on the passed key values.
    Private Shared Function ConstructPath(keyGroupComponent As System.Management.ManagementPath, keyPartComponent As System.Management.ManagementPath) As String
        ' Builds the full key path from both references, which must both be set because
        ' ToString is called on each. With keys G and P the result is
        ' "root\CimV2:Win32_SubDirectory.GroupComponent="G",PartComponent="P"", where
        ' backslashes and double quotes inside G and P are escaped with a backslash.
        Dim strPath As String = "root\CimV2:Win32_SubDirectory"
        strPath = String.Concat(strPath, String.Concat(".GroupComponent=""", keyGroupComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",PartComponent=""", keyPartComponent.ToString.Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances() As SubDirectoryCollection
        Return SubDirectory.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(condition As String) As SubDirectoryCollection
        Return SubDirectory.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, CType(Nothing, String()))
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(selectedProperties() As String) As SubDirectoryCollection
        Return SubDirectory.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, String), selectedProperties)
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As SubDirectoryCollection
        Return SubDirectory.GetInstances(CType(Nothing, System.Management.ManagementScope), condition, selectedProperties)
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As SubDirectoryCollection
        ' The scope is chosen in this order: the argument, then StaticScope, then a new scope
        ' on root\CimV2 of the local machine.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath
        mgmtPath.ClassName = "Win32_SubDirectory"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, CType(Nothing, System.Management.ObjectGetOptions))
        ' EnsureLocatable is set only on options created here. Options passed in by the caller
        ' are used exactly as given.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = True
        End If
        ' The instance query runs through the class object, so subclasses of
        ' Win32_SubDirectory can also appear in the results.
        Return New SubDirectoryCollection(tmpMgmtClass.GetInstances(enumOptions))
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As SubDirectoryCollection
        Return SubDirectory.GetInstances(mgmtScope, condition, CType(Nothing, String()))
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As SubDirectoryCollection
        Return SubDirectory.GetInstances(mgmtScope, CType(Nothing, String), selectedProperties)
    End Function

    ' Enumerates all the subdirectories (Win32_Subdirectory instances) on the system
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As SubDirectoryCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' A Nothing condition adds no WHERE clause, and a Nothing list selects every property.
        ' Unlike the overload above, this one always uses its own options with EnsureLocatable
        ' on, so the returned objects carry their paths.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SubDirectory", condition, selectedProperties))
        Dim enumOptions As EnumerationOptions = New EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        Return New SubDirectoryCollection(ObjectSearcher.Get)
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Shared Function CreateInstance() As SubDirectory
        Dim mgmtPath As System.Management.ManagementPath
        Dim tmpMgmtScope As System.Management.ManagementScope = Nothing
        ' The new instance exists only in memory, built from the class definition. Nothing is
        ' written to WMI until CommitObject calls Put.
        If (statMgmtScope Is Nothing) Then
            tmpMgmtScope = New System.Management.ManagementScope
            tmpMgmtScope.Path.NamespacePath = SubDirectory.CreatedWmiNamespace
        Else
            tmpMgmtScope = statMgmtScope
        End If
        mgmtPath = New System.Management.ManagementPath(SubDirectory.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(tmpMgmtScope, mgmtPath, CType(Nothing, System.Management.ObjectGetOptions))
        ' The returned object passes through the ManagementObject constructor, so it is still
        ' checked against the class name.
        Return New SubDirectory(tmpMgmtClass.CreateInstance)
    End Function

    ' Deletes the underlying WMI instance.
    <System.ComponentModel.Browsable(True)> _
    Public Sub Delete()
        ' Removes the instance from WMI through the bound ManagementObject. The wrapper keeps
        ' its in-memory values afterwards.
        Me.PrivateLateBoundObject.Delete()
    End Sub

    ''' <summary>
    ''' A thin view over ManagementObjectCollection. Counting, reset and enumeration are
    ''' forwarded, and items are wrapped only as they are read.
    ''' </summary>
    Public Class SubDirectoryCollection
        Implements System.Collections.ICollection

        Private ObjectCollection As System.Management.ManagementObjectCollection

        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New()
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
                ' The wrapper itself is the lock object, not the inner collection. Code that
                ' locks on SyncRoot guards only this wrapper.
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The raw management objects are copied first, then each copied slot is replaced in place by
        ''' a wrapper. Each wrapper creation repeats the class check and throws
        ''' ArgumentException for a foreign object.
        ''' </summary>
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New SubDirectory(CType(array.GetValue(i), System.Management.ManagementObject)), i)
            Next
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SubDirectoryCollection.SubDirectoryEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function

        Public Class SubDirectoryEnumerator
            Implements System.Collections.IEnumerator

            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New()
                Me.ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper, so two reads give two
                    ' distinct SubDirectory objects over the same management object.
                    Return New SubDirectory(CType(Me.ObjectEnumerator.Current, System.Management.ManagementObject))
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

    ' TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter

        Private baseConverter As System.ComponentModel.TypeConverter

        ''' <summary>
        ''' Every other member delegates to the default converter for baseType, so behaviour
        ''' matches that type except for ConvertTo.
        ''' </summary>
        Public Sub New(baseType As System.Type)
            MyBase.New()
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function

        Public Overrides Function CanConvertTo(context As System.ComponentModel.ITypeDescriptorContext, destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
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

        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When the property reports that its value should not be serialized, an empty
            ' string is shown instead of converting. This is how a null value type appears
            ' blank. A non-null context must supply a PropertyDescriptor.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class

    ' Property that exposes the WMI system properties(as a property group) on demand. These properties are not meant to be directly
    ' manipulated by users(but can be). Hence, they will not be visible to designers or code-completion.
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties

        Private PrivateLateBoundObject As System.Management.ManagementBaseObject

        ''' <summary>
        ''' The object is held by reference, so these values follow later changes to the wrapped
        ''' object.
        ''' </summary>
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New()
            Me.PrivateLateBoundObject = ManagedObject
        End Sub

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' VB converts a null value to 0 for Integer, so a missing __GENUS reads as 0,
                ' not Nothing.
                Return CType(Me.PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' The String system properties return Nothing when the value is null.
                Return CType(Me.PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing value reads as 0.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' The array is cast directly, so its elements are the class names returned by
                ' the service, nearest ancestor first.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class
End Class
