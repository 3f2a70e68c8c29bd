Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management


''' <summary>
''' Wraps one Win32_TokenGroups object. curObj points either to a bound ManagementObject or to
''' an embedded ManagementBaseObject, and every property reads through curObj.
''' </summary>
Public Class TokenGroups
    Inherits Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_TokenGroups"
    
    ' Private property to hold the management scope in which the object is fined.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    ''' <summary>
    ''' Wraps the same object as curObj, so system properties always describe the instance this
    ''' class exposes.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As ManagementObject
    
    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean
    
    ' Private variable to hold the embedded property representing the instance.
    Private embeddedObj As ManagementBaseObject
    
    ' The current WMI object used
    Private curObj As ManagementBaseObject
    
    ''' <summary>
    ''' True only through the ManagementBaseObject constructor. In that state there is no
    ''' ManagementObject: Scope and Path read Nothing, their setters do nothing, and
    ''' CommitObject does nothing.
    ''' </summary>
    Private isEmbedded As Boolean
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New()
        MyClass.New(CType(Nothing,ManagementScope), CType(Nothing,ManagementPath), CType(Nothing,ObjectGetOptions))
    End Sub
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyClass.New(CType(Nothing,ManagementScope), path, getOptions)
    End Sub
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        MyClass.New(mgmtScope, path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New(ByVal path As ManagementPath)
        MyClass.New(CType(Nothing,ManagementScope), path, CType(Nothing,ObjectGetOptions))
    End Sub
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New
        ' AutoCommit starts true for every constructor.
        AutoCommitProp = true
        isEmbedded = false
        if ((Not (path) Is Nothing)) then
            ' curObj is still Nothing here, so ManagementClassName yields the fixed name
            ' "Win32_TokenGroups". A path naming that class passes without a WMI call. Any
            ' other path is fetched and tested by its __CLASS and __DERIVATION.
            if (CheckIfProperClass(mgmtScope, path, getOptions) <> true) then
                Throw New ArgumentException("Class name does not match.")
            end if
        end if
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    ' Different overloads of constructor to initialize the underlying object
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        if (CheckIfProperClass(CType(theObject,ManagementBaseObject)) = true) then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        else
            Throw New ArgumentException("Class name does not match.")
        end if
    End Sub
    
    ' Used internally, when you wish to initialize the embedded object directly.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        if (CheckIfProperClass(theObject) = true) then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = true
        else
            Throw New ArgumentException("Class name does not match.")
        end if
    End Sub
    
    '''<summary>Represents the namespace where the WMI class resides in.</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>The name of WMI class which represents a physical class in the managed environment.</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Once an object is held, this returns that object's own __CLASS, which may be a
            ' derived class. The fixed name is used only when there is no object, no class
            ' path, or an empty __CLASS.
            Dim strRet As String = CreatedClassName
            if ((Not (curObj) Is Nothing)) then
                if ((Not (curObj.ClassPath) Is Nothing)) then
                    strRet = CType(curObj("__CLASS"),String)
                    if (((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty))  _
                                = true) then
                        strRet = CreatedClassName
                    end if
                end if
            end if
            return strRet
        End Get
    End Property
    
    '''<summary>The WMI system properties of the instance.</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>The underlying late bound WMI object.</summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    '''<SUMMARY>The Scope (namespace) in which the WMI object resides or will be created.</SUMMARY>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As ManagementScope
        Get
            if ((isEmbedded = false)  _
                        = true) then
                Return PrivateLateBoundObject.Scope
            else
                Return CType(Nothing,ManagementScope)
            end if
        End Get
        Set
            if ((isEmbedded = false)  _
                        = true) then
                PrivateLateBoundObject.Scope = value
            end if
        End Set
    End Property
    
    '''<SUMMARY>Represents the AutoCommit behavior of the object</SUMMARY>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    '''<SUMMARY>The Path of an existing WMI object instance or the path that will be assigned
    ''' to the newly created WMI object when the CommitObject method of the class is invoked.</SUMMARY>
    <Browsable(true)>  _
    Public Property Path() As ManagementPath
        Get
            if ((isEmbedded = false)  _
                        = true) then
                Return PrivateLateBoundObject.Path
            else
                Return CType(Nothing,ManagementPath)
            end if
        End Get
        Set
            if ((isEmbedded = false)  _
                        = true) then
                ' The new path is compared against ManagementClassName, which reflects the
                ' class of the object now held. A path to the base class can therefore be
                ' refused after binding to a derived instance, unless its object lists that
                ' class in __DERIVATION.
                if (CheckIfProperClass(CType(Nothing,ManagementScope), value, CType(Nothing,ObjectGetOptions)) <> true) then
                    Throw New ArgumentException("Class name does not match.")
                end if
                PrivateLateBoundObject.Path = value
            end if
        End Set
    End Property
    
    '''<SUMMARY>The static Scope (namespace) in which the WMI object resides or will be created.</SUMMARY>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''<SUMMARY>Determines whether the GroupCount property is Null.</SUMMARY>
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public ReadOnly Property IsGroupCountNull() As Boolean
        Get
            If (curObj("GroupCount") Is Nothing) Then
                Return true
            Else
                Return false
            End If
        End Get
    End Property
    
    '''<SUMMARY>Specifies the number of groups in the access token.</SUMMARY>
    <Browsable(true),  _
     TypeConverter(GetType(WMIValueTypeConverter)),  _
     DescriptionAttribute("Specifies the number of groups in the access token."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property GroupCount() As UInt32
        Get
            ' A null value reads as 0, so only IsGroupCountNull can tell an unset count from a
            ' real zero. It is also null when the query's selected properties left GroupCount
            ' out.
            If (curObj("GroupCount") Is Nothing) Then
                Return System.Convert.ToUInt32(0)
            Else
                Return CType(curObj("GroupCount"),UInt32)
            End If
        End Get
    End Property
    
    '''<SUMMARY>Specifies an array of SIDs and attributes.</SUMMARY>
    <Browsable(true),  _
     DescriptionAttribute("Specifies an array of SIDs and attributes."),  _
     DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Groups() As ManagementBaseObject()
        Get
            ' Each element is an embedded object holding one SID and its attributes. The
            ' result is Nothing when the property is null.
            Return CType(curObj("Groups"),ManagementBaseObject())
        End Get
    End Property
    
    '''<SUMMARY> public methods to CREATE objects.</SUMMARY> 
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As TokenGroups
        
        Dim mgmtScope As ManagementScope = CType(Nothing,ManagementScope)
        ' StaticScope is used when it is set, otherwise a new scope on root\CimV2. The new
        ' instance exists only locally until CommitObject calls Put.
        if ((statMgmtScope Is Nothing)  _
                    = true) then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        else
            mgmtScope = statMgmtScope
        end if
        ' Only the class name is given here; the namespace comes from mgmtScope.
        Dim mgmtPath As New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As New ManagementClass(mgmtScope, mgmtPath, CType(Nothing,ObjectGetOptions))
        Return New TokenGroups(tmpMgmtClass.CreateInstance)
    End Function
    
    '''<SUMMARY> public methods to Delete objects.</SUMMARY>
    <Browsable(true)>  _
    Public Sub Delete()
        ' Needs a non-embedded instance, because PrivateLateBoundObject is Nothing for objects
        ' built from a ManagementBaseObject.
        PrivateLateBoundObject.Delete
    End Sub
    
    ' Helper methods to check for proper WMI class
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal OptionsParam As ObjectGetOptions) As Boolean
        if ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0))then
            return true
        else
            ' When the path's class name does not match, a new ManagementObject is built, and
            ' reading its properties binds it against WMI. The check therefore costs a round
            ' trip, and a path that does not resolve fails here rather than returning false.
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        end if
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        if ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0))then
            return true
        else
            ' __DERIVATION lists every superclass of the object. Because any entry may match,
            ' an instance of a class derived from Win32_TokenGroups is accepted as well. All
            ' name comparisons ignore case and use the invariant culture.
            Dim parents As System.Array = CType(theObj("__DERIVATION"),System.Array)
            if (Not (parents) Is Nothing)then
                Dim count As Integer = 0
                count = 0
                do while (count < parents.Length)
                    if (String.Compare(CType(parents.GetValue(count),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) then
                        return true
                    end if
                    count = (count + 1)
                loop
            end if
        end if
        return false
    End Function
    
    ' Value type properties are serialized only if they are not NULL.
    Private Function ShouldSerializeGroupCount() As Boolean
        if (IsGroupCountNull = false) then
            return true
        end if
        return false
    End Function
    
    '''<SUMMARY> public methods to commit changes to an existing object or to persist a new object.</SUMMARY>
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Put writes all current property values to WMI. For an embedded object there is
        ' nothing to write to, so the call returns silently.
        if ((isEmbedded = false)  _
                    = true) then
            PrivateLateBoundObject.Put
        end if
    End Sub
    
    Private Shared Function ConstructPath() As String
        return "root\CimV2:Win32_TokenGroups"
    End Function
    
    '''<SUMMARY>Enumerates all the instances of the WMI class.</SUMMARY>
    '''<RETURNS>An instance of TokenGroupsCollection.</RETURNS>
    Public Shared Function GetInstances() As TokenGroupsCollection
        Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,EnumerationOptions))
    End Function
    
    '''<SUMMARY>Enumerates all the instances of the WMI class.</SUMMARY>
    '''<RETURNS>An instance of TokenGroupsCollection.</RETURNS>
    '''<param name='mgmtScope'>Management scope for the specified class.</param>
    '''<param name='enumOptions'>EnumerationOptions.</param>
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As EnumerationOptions) As TokenGroupsCollection
        ' Scope is chosen in this order: the argument, then StaticScope, then a new local
        ' scope on root\CimV2.
        if ((mgmtScope Is Nothing)  _
                    = true) then
            if ((statMgmtScope Is Nothing)  _
                        = true) then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            else
                mgmtScope = statMgmtScope
            end if
        end if
        Dim mgmtPath As New ManagementPath()
        mgmtPath.ClassName = "Win32_TokenGroups"
        mgmtPath.NamespacePath = "root\CimV2"
        Dim ClassObj As New ManagementClass(mgmtScope, mgmtPath, CType(Nothing,ObjectGetOptions))
        ' Options the caller supplies are used as given. Only the default turns on
        ' EnsureLocatable, so that returned objects carry the path that Put and Delete need.
        if ((enumOptions Is Nothing)  _
                    = true) then
            enumOptions = New EnumerationOptions()
            enumOptions.EnsureLocatable = true
        end if
        Return New TokenGroupsCollection(ClassObj.GetInstances(enumOptions))
    End Function
    
    '''<SUMMARY>Enumerates all the instances of the WMI class based on the 
    ''' condition specified.</SUMMARY>
    '''<RETURNS>An instance of TokenGroupsCollection.</RETURNS>
    '''<param name='condition'>The condition on which the instances are selected.</param>
    Public Shared Function GetInstances(ByVal condition As String) As TokenGroupsCollection
        Return GetInstances(CType(Nothing,ManagementScope), condition, CType(Nothing,String()))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As TokenGroupsCollection
        Return GetInstances(mgmtScope, condition, CType(Nothing,String()))
    End Function
    
    '''<SUMMARY>Enumerates all the instances of the WMI class based on the 
    ''' properties specified.</SUMMARY>
    '''<RETURNS>An instance of TokenGroupsCollection.</RETURNS>
    '''<param name='selectedProperties'>The array that defines the property values 
    ''' that will be retrieved in the returned object.</param>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As TokenGroupsCollection
        Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,String), selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As TokenGroupsCollection
        Return GetInstances(mgmtScope, CType(Nothing,String), selectedProperties)
    End Function
    
    '''<SUMMARY>Enumerates all the instances of the WMI class based on the condition
    ''' and the criteria specified in the selectedProperties parameter.
    ''' </SUMMARY>
    '''<RETURNS>An instance of TokenGroupsCollection.</RETURNS>
    '''<param name='selectedProperties'>The array that defines the property values
    ''' that will be retrieved in the returned object.</param>
    '''<param name='condition'>The condition on which the instances are selected.</param>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As TokenGroupsCollection
        Return GetInstances(CType(Nothing,ManagementScope), condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As TokenGroupsCollection
        if ((mgmtScope Is Nothing)  _
                    = true) then
            if ((statMgmtScope Is Nothing)  _
                        = true) then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            else
                mgmtScope = statMgmtScope
            end if
        end if
        ' A Nothing condition gives a query with no WHERE clause, and Nothing for
        ' selectedProperties selects all properties. Properties that were not selected read as
        ' Nothing on the returned objects.
        Dim ObjectSearcher As New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_TokenGroups", condition, selectedProperties))
        ' This overload takes no options from the caller and always asks for locatable
        ' results.
        Dim enumOptions As New EnumerationOptions()
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New TokenGroupsCollection(ObjectSearcher.Get)
    End Function
    
    '''<SUMMARY>Represents collection of the TokenGroups objects 
    ''' and implement ICollection.</SUMMARY>
    Public Class TokenGroupsCollection
        Implements ICollection
        
        Private ObjectCollection As ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        '''<SUMMARY>Gets the number of objects in the collection.</SUMMARY>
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
        
        ''' <summary>
        ''' Returns the wrapper, not the inner collection. Callers that lock should lock this
        ''' object.
        ''' </summary>
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' ManagementObjects are copied in first, and then each slot is replaced by a
            ' TokenGroups wrapper. The target array must hold both types, so in practice it
            ' has to be an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim I As Integer
            I = index
            Do While (I < (index + ObjectCollection.Count))
                array.SetValue(New TokenGroups(CType(array.GetValue(I),ManagementObject)), I)
                I = (I + 1)
            Loop
        End Sub
        
        '''<SUMMARY>Returns the strongly typed enumerator for this collection.</SUMMARY>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New TokenGroupsEnumerator(ObjectCollection.GetEnumerator)
        End Function
        
        '''<SUMMARY>Represents the strongly typed enumerator for collection of TokenGroups.</SUMMARY>
        Public Class TokenGroupsEnumerator
            Implements IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            '''<SUMMARY>Gets the current TokenGroups object in the collection.</SUMMARY>
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read, so two reads of Current return
                    ' distinct objects over the same ManagementObject.
                    Return New TokenGroups(CType(ObjectEnumerator.Current,ManagementObject))
                End Get
            End Property
            
            '''<SUMMARY>Moves to the next TokenGroups object in the collection.</SUMMARY>
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            '''<SUMMARY>Resets the enumerator to the beginning of the collection.</SUMMARY>
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<SUMMARY>A Type Converter to convert values to and from WMI ValueTypes</SUMMARY> 
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        
        Private baseConverter As TypeConverter
        
        ''' <summary>
        ''' TypeDescriptor passes the property's type to this constructor. Every member except
        ''' ConvertTo only forwards to that type's default converter.
        ''' </summary>
        Public Sub New(ByVal baseType As Type)
            MyBase.New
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
            ' For a property whose ShouldSerialize method returns false, display text is ""
            ' instead of the base conversion. Example: a null GroupCount shows blank instead
            ' of "0".
            if ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) then
                Return ""
            end if
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    ' Embedded class to represent WMI system Properties.
    <System.ComponentModel.TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Each getter reads the system property live from the wrapped object, so values follow
        ''' any change to that object.
        ''' </summary>
        Private PrivateLateBoundObject As ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' An absent value converts to 0 for the Integer properties and to Nothing for
                ' the String ones.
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
                ' Inheritance chain of the class, starting at the immediate superclass; empty
                ' for a root class.
                Return CType(PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [SERVER]() As String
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
                Return CType(PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
