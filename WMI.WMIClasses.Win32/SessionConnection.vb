Imports System.ComponentModel
Imports System.Management


''' <summary>
''' Wraps one Win32_SessionConnection record in root\CimV2, which links a network session
''' (Antecedent) to a connection on a shared resource (Dependent). It is either bound to the
''' server through PrivateLateBoundObject or holds an embedded object in embeddedObj. curObj
''' always points to whichever one is in use.
''' </summary>
Public Class SessionConnection
    Inherits System.ComponentModel.Component
    
    '''Private variable to hold the embedded property representing the instance.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''Private variable to hold the contained WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''Private variable to hold the auto commit behavior.
    Private AutoCommitProp As Boolean
    
    '''The name of the WMI namespace that the class was generated from.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''The name of the WMI class that was used to generate this class.
    Private Shared CreatedClassName As String = "Win32_SessionConnection"
    
    '''The current WMI object that is being referred to.
    Private curObj As System.Management.ManagementBaseObject
    
    '''Temp variable to hold "this" representing an embedded instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''Flag indicating if the object is an embedded instance.
    Private isEmbedded As Boolean
    
    '''Static StatMgmtScope field that stores the desired scope in which all static methods will work.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New()
        ' Creates an unbound object on the default scope; no class check runs because no path
        ' is given.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''AssociateInstance
    '''Initialize WMI Object by associating key of classes
    '''</summary>
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' The two keys are turned into one object path by ConstructPath, so both must be
        ' supplied.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(SessionConnection.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''AssociateInstance
    '''Initialize WMI Object by associating key of classes
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(SessionConnection.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If ((path Is Nothing)=false) Then
            ' ManagementClassName reads curObj, which is still Nothing at this point in the
            ' constructor. The path is therefore checked against the fixed name
            ' Win32_SessionConnection. When path is Nothing no check runs and an unbound
            ' object is created.
            If (Me.CheckIfProperClass(mgmtScope, path, getOptions)=false) Then
                Throw New System.ArgumentException("Class name does not match.")
            End If
        End If
        ' With a Nothing scope the library uses its default scope. Nothing is fetched until a
        ' property is first read.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' Only instances whose class or superclass matches are accepted; anything else raises
        ' ArgumentException.
        If (Me.CheckIfProperClass(CType(theObject,System.Management.ManagementBaseObject))=True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''Creates a new Win32_SessionConnection object that acts as a connector between two connected WMI objects (applicable to Win2000 or above)
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' An embedded instance has no PrivateLateBoundObject. Scope and Path then return
        ' Nothing, their setters do nothing, and CommitObject does not write anything.
        MyBase.New()
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (Me.CheckIfProperClass(theObject)=True) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''The namespace of the WMI class
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is a fixed value and does not read the object's __NAMESPACE.
            ' SystemProperties.NAMESPACE gives the namespace the object actually came from.
            Return "root\CimV2"
        End Get
    End Property
    
    '''<summary>
    '''The name of the class which this object was created from
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            Dim strRet As String
            strRet = CreatedClassName
            ' Falls back to CreatedClassName when there is no object, when the object has no
            ' class path, or when __CLASS comes back empty. CheckIfProperClass always has a
            ' name to compare against.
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
    
    '''<summary>
    '''Return the system properties of the WMI object.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    '''The current WMI object used
    '''</summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    '''<summary>
    '''The ManagementScope of objects
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded object an assigned scope is silently ignored.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''The auto commit behavior of the object
    '''</summary>
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>
    '''The ManagementPath of objects
    '''</summary>
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' For an embedded object the new path is ignored without validation.
            If (Me.isEmbedded = false) Then
                ' Unlike the constructor, this check runs after curObj is set. The new path
                ' must match the current object's own __CLASS, or one of its superclasses, not
                ' only Win32_SessionConnection.
                If (Me.CheckIfProperClass(Nothing, value, Nothing)=True) Then
                    Me.PrivateLateBoundObject.Path = value
                Else
                    Throw New System.ArgumentException("Class name does not match.")
                End If
            End If
        End Set
    End Property
    
    '''<summary>
    '''The current ManagementScope Used
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            Return SessionConnection.statMgmtScope
        End Get
        Set
            SessionConnection.statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''The Antecedent property references the session established to connect to the shared resource.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Antecedent property references the session established to connect to the share" &  _
        "d resource.")>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            If (Not (curObj("Antecedent")) Is Nothing) Then
                ' A new ManagementPath is built from the stored reference text on each read.
                ' Changing the returned path does not change this object.
                Return New System.Management.ManagementPath(curObj("Antecedent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>
    '''The Dependent property references a connection made to a shared resource on the local s
    '''erver.
    '''</summary>
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     Description("The Dependent property references a connection made to a shared resource on the l" &  _
        "ocal server.")>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            If (Not (curObj("Dependent")) Is Nothing) Then
                ' Same as Antecedent: a fresh path on each read, and Nothing when the property
                ' is not set.
                Return New System.Management.ManagementPath(curObj("Dependent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    '''<summary>
    '''Private method to compare the WMI object path with the WMI class path
    '''</summary>
    Private Overloads Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal objPath As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (objPath) Is Nothing)  _
                    AndAlso (String.Compare(objPath.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' Reaching this branch means the path names no class or a different one. Reading
            ' properties of the object built here makes System.Management fetch it from the
            ' server. So this check costs a round trip, and a path that doesn't resolve fails
            ' with a library exception rather than returning false.
            Return CheckIfProperClass(CType(New System.Management.ManagementObject(mgmtScope, objPath, OptionsParam), System.Management.ManagementBaseObject))
        End If
    End Function
    
    '''<summary>
    '''Private method to compare the WMI object path with the WMI class path
    '''</summary>
    Private Overloads Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentArray As System.Array
            ' __DERIVATION lists the superclass chain. An instance of a class derived from
            ' Win32_SessionConnection is therefore accepted even though its __CLASS differs.
            parentArray = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentArray) Is Nothing) Then
                Dim tmpStr As String
                Dim iIdx As Integer
                iIdx = 0
                Do While (iIdx < parentArray.Length)
                    tmpStr = CType(parentArray.GetValue(iIdx),String)
                    If (String.Compare(tmpStr, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    iIdx = (iIdx + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''Makes the changes in this object persistent on the server
    '''</summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        If (Me.isEmbedded = false) Then
            ' Put writes the current property values to the server. Embedded objects have no
            ' server copy of their own, so nothing is written for them.
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''<summary>
    '''Constructs the path for associators
    '''</summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim RetVal As String
        ' Builds a full object path from the two keys, for example
        ' "root\CimV2:Win32_SessionConnection.Antecedent=" followed by the first key's text,
        ' then ",Dependent=" and the second key's text, each quoted with backslashes and quotes
        ' escaped. Both keys must be non-Nothing, because ToString is called on each.
        RetVal = "root\CimV2:Win32_SessionConnection"
        RetVal = (RetVal + ".Antecedent="""  _
                    + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """")
        RetVal = (RetVal + (",Dependent="""  _
                    + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return RetVal
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances() As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties As String()) As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As SessionConnection.SessionConnectionCollection
        ' Scope resolution order is the argument first, then the shared StaticScope, then a
        ' new scope on root\CimV2 of the local machine. StaticScope is Shared, so setting it
        ' changes the default for every caller in the process.
        If (mgmtScope Is Nothing) Then
            If (SessionConnection.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = SessionConnection.statMgmtScope
            End If
        End If
        Dim pathObj As New System.Management.ManagementPath()
        pathObj.ClassName = "Win32_SessionConnection"
        pathObj.NamespacePath = CreatedWmiNamespace
        Dim classObj As New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions()
            ' EnsureLocatable makes each returned object carry its full path. Without it, the
            ' wrappers could lack the key values needed to Put or Delete them later. This
            ' applies only when the caller passes no options; a caller's options are used
            ' unchanged.
            enumOptions.EnsureLocatable = true
        End If
        Return New SessionConnection.SessionConnectionCollection(classObj.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As SessionConnection.SessionConnectionCollection
        Return SessionConnection.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    '''Gets a collection of SessionConnection
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As SessionConnection.SessionConnectionCollection
        If (mgmtScope Is Nothing) Then
            If (SessionConnection.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = SessionConnection.statMgmtScope
            End If
        End If
        ' A Nothing condition gives a query with no WHERE clause. Nothing for
        ' selectedProperties selects all properties. Unselected properties, such as
        ' Antecedent, then read as Nothing.
        Dim ObjectSearcher As New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_SessionConnection", condition, selectedProperties))
        Dim enumOptions As New System.Management.EnumerationOptions()
        ' Options are always replaced here, so this overload cannot take caller-supplied
        ' enumeration options.
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New SessionConnection.SessionConnectionCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As SessionConnection
        Dim mgmtScope As System.Management.ManagementScope
        mgmtScope = Nothing
        If (SessionConnection.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = SessionConnection.statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath
        ' The path holds only the class name; the namespace comes from the scope chosen above.
        mgmtPath = New System.Management.ManagementPath(SessionConnection.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass
        tmpMgmtClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' The instance exists only in memory until CommitObject is called. It is wrapped as a
        ' ManagementObject, so it is not treated as embedded, and Put and Delete apply to it.
        Return New SessionConnection(tmpMgmtClass.CreateInstance())
    End Function
    
    '''<summary>
    '''Deletes the WMI object
    '''</summary>
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance on the server through the bound object.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    '''Collection of SessionConnection objects
    '''</summary>
    Public Class SessionConnectionCollection
        Implements System.Collections.ICollection
        
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        '''<summary>
        '''Constructor
        '''</summary>
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            ObjectCollection = objCollection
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
                ' The lock object is this wrapper, not the underlying
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            Dim i As Integer
            Me.ObjectCollection.CopyTo(array, index)
            i = index
            Do While (i < (index + Me.ObjectCollection.Count))
                ' Overwrites every copied ManagementObject in place with a SessionConnection
                ' wrapper. The target array's element type must accept both types, for example
                ' an Object array, or SetValue throws.
                array.SetValue(New SessionConnection(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        '''<summary>
        '''Type-safe enumerator
        '''</summary>
        Public Class SessionConnectionEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>
            '''Constructor
            '''</summary>
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper around the enumerator's
                    ' current ManagementObject. Two reads give two distinct SessionConnection
                    ' objects over the same data.
                    Return New SessionConnection(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return New SessionConnection.SessionConnectionCollection.SessionConnectionEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
    End Class
    
    '''<summary>
    '''TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' Every other member delegates to the standard converter for baseType. Only
            ' ConvertTo adds behavior.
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
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                ' When the property descriptor reports that the value should not be
                ' serialized, the designer shows an empty string instead of the value type's
                ' default.
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    '''Represents WMI system properties of the WMI object
    '''</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        '''<summary>
        '''Constructor
        '''</summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        '''<summary>
        '''Property: GENUS
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType of Nothing to Integer yields 0. A missing __GENUS therefore reads as 0
                ' rather than throwing.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''Property: CLASS
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: SUPERCLASS
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: DYNASTY
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: RELPATH
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: PROPERTY_COUNT
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' As with GENUS, a missing value reads as 0.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '''<summary>
        '''Property: DERIVATION
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' CType of Nothing to a String array gives Nothing, so callers must handle a
                ' missing derivation list.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '''<summary>
        '''Property: SERVER
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: NAMESPACE
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '''<summary>
        '''Property: PATH
        '''</summary>
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
