' Wraps instances of the WMI class Win32_CollectionStatistics in root\CimV2 as a component whose
' Collection and Stats properties read and write the instance's two object-path references. Every
' member works through curObj. For a path-bound or spawned instance, curObj is a live
' ManagementObject that can be saved, deleted, rescoped and re-pathed. For an object handed in
' from an enumeration, curObj is an embedded ManagementBaseObject that is only changed in memory.
' Setters write into curObj and call Put at once when the object is bound and AutoCommit is on;
' otherwise CommitObject must be called to save. Shared GetInstances overloads enumerate or query
' instances, resolve a scope from the argument, then StaticScope, then a new root\CimV2 scope, and
' return a nested collection whose enumerator wraps each result in a new CollectionStatistics.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Management
Imports System.ComponentModel.Design.Serialization
Imports System.Globalization
Imports System.CodeDom



Public Class CollectionStatistics
    Inherits System.ComponentModel.Component
    
    '''Private variable to hold the embedded property representing the instance.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''Private variable to hold the contained WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''Private Variable to hold the convert serialization direction
    Private AutoCommitProp As Boolean
    
    '''Private constant to hold the WMI namespace.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''Private constant to hold the WMI class name.
    Private Shared CreatedClassName As String = "Win32_CollectionStatistics"
    
    '''Private variable to hold the current scope information.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Set only by the ManagementBaseObject constructor; holds an instance that came from an
    ''' enumeration rather than from binding by path.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object that every property getter and setter reads and writes. It points at
    ''' PrivateLateBoundObject for bound wrappers and at embeddedObj for embedded ones, and each
    ''' constructor sets exactly one of the two.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' True only after the ManagementBaseObject constructor. In that case PrivateLateBoundObject
    ''' stays Nothing, so Scope, Path, CommitObject and the auto-commit in setters all skip their
    ''' work.
    ''' </summary>
    Private isEmbedded As Boolean
    
    Public Sub New()
        ' A Nothing path skips the class check in the main constructor, so the wrapper holds an
        ' unbound ManagementObject until Path is assigned.
        Me.New(Nothing, Nothing, Nothing)
    End Sub
    
    '''This call will bind the object to a WMI instance.
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(Nothing, path, getOptions)
    End Sub
    
    '''This call will bind the object to a WMI instance.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, Nothing)
    End Sub
    
    '''This call will bind the object to a WMI instance.
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(Nothing, path, Nothing)
    End Sub
    
    '''This call will bind the object to a WMI instance.
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' The class check runs before curObj is set, so ManagementClassName still yields the fixed
        ' name Win32_CollectionStatistics and the comparison is against that name. With a Nothing
        ' path the check is skipped entirely.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        ' System properties are read from the same object the wrapper uses, so they show whatever
        ' the bound instance currently holds.
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    '''This constructor will bind the obejct to a WMI instance.
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts the object only if its __CLASS, or one of the ancestors listed in __DERIVATION,
        ' equals ManagementClassName without regard to case; anything else raises
        ' ArgumentException.
        If (CheckIfProperClass(theObject) = true) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''This call will initialize the object with values obtained from a WMI enumeration
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Uses the same class rule as the ManagementObject constructor, but keeps the object as
        ' embedded instead of bound.
        If (CheckIfProperClass(theObject) = true) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            ' Marks the wrapper as embedded, so later property writes stay in memory and no Put is
            ' attempted.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Prefers the live __CLASS value, so a wrapper around a subclass instance reports the
            ' subclass name. It falls back to Win32_CollectionStatistics when there is no object
            ' or no class path, which includes the moment of the constructors' class checks.
            If ((Not (curObj) Is Nothing)  _
                        AndAlso (Not (curObj.ClassPath) Is Nothing)) Then
                Dim strRet As String = CType(curObj("__CLASS"),String)
                If ((Not (strRet) Is Nothing)  _
                            AndAlso (Not (strRet) Is CType(String.Empty,Object))) Then
                    Return strRet
                End If
            End If
            Return CreatedClassName
        End Get
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return curObj
        End Get
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded wrapper has no bound ManagementObject, so it reports Nothing here and
            ' ignores any assignment in the setter below.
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
    
    <Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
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
            ' Mirrors Scope: only bound wrappers expose a path, and embedded ones return Nothing.
            If (isEmbedded = false) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            If (isEmbedded = false) Then
                ' The new path must name this class or a subclass. The fallback lookup in
                ' CheckIfProperClass fetches the object with no explicit scope or options. For
                ' embedded wrappers the assignment is dropped without any check.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and by all GetInstances and CreateInstance calls; it is
            ' consulted only when a caller supplies no scope.
            Return CollectionStatistics.statMgmtScope
        End Get
        Set
            CollectionStatistics.statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("This property is a reference to an instance of a collection of managed system ele"& _
        "ments.")>  _
    Public Property Collection() As System.Management.ManagementPath
        Get
            ' WMI stores the reference as an object path string. Each read parses it into a new
            ' ManagementPath, so changing the returned path does not change the instance.
            If (Not (Me.curObj("Collection")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Collection").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Stores the path's text form. With AutoCommit on and a bound object, Put writes the
            ' whole object back straight away, so each property assignment is its own round trip
            ' to WMI.
            Me.curObj("Collection") = value.Path
            If ((Not (Me.isEmbedded)  _
                        AndAlso Me.AutoCommitProp) = true) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    <Browsable(true), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden), _
     DescriptionAttribute("This property is a reference to the instance that contains statistical informatio"& _
        "n about a collection.")>  _
    Public Property Stats() As System.Management.ManagementPath
        Get
            ' Read the same way as Collection: the stored object path string becomes a new
            ' ManagementPath, or Nothing when the property is empty.
            If (Not (Me.curObj("Stats")) Is Nothing) Then
                Return New ManagementPath(Me.curObj("Stats").ToString)
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Follows the same commit rule as the Collection setter. Several changes can be
            ' batched by turning AutoCommit off and calling CommitObject afterwards.
            Me.curObj("Stats") = value.Path
            If ((Not (Me.isEmbedded)  _
                        AndAlso Me.AutoCommitProp) = true) Then
                Me.PrivateLateBoundObject.Put
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Takes the cheap test first, comparing the path's ClassName with ManagementClassName. For
    ''' example, win32_collectionstatistics passes because the comparison ignores case. Only on a
    ''' mismatch is the object fetched, so that its real class and ancestry can be checked by the
    ''' overload below.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Checks the object's own __CLASS first, then walks __DERIVATION, the array of ancestor class
    ''' names, and returns true on the first case-insensitive match. It returns false when nothing
    ''' matches or the array is missing or empty.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If ((Not (parentClasses) Is Nothing)  _
                        AndAlso (0 < parentClasses.Length)) Then
                Dim count As Integer = 0
                Do While (count < parentClasses.Length)
                    If (String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    '''This method will allow you to reset the 'Collection' property to it's default value.
    Private Sub ResetCollection()
        ' Clears the property to Nothing and then commits under the same rule as the setters: only
        ' for a bound object with AutoCommit on.
        Me.curObj("Collection") = Nothing
        If ((Not (Me.isEmbedded)  _
                    AndAlso Me.AutoCommitProp) = true) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''This method will allow you to reset the 'Stats' property to it's default value.
    Private Sub ResetStats()
        ' Same as ResetCollection, applied to the Stats reference.
        Me.curObj("Stats") = Nothing
        If ((Not (Me.isEmbedded)  _
                    AndAlso Me.AutoCommitProp) = true) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' The only way to save pending changes when AutoCommit is False. For embedded wrappers it
        ' does nothing, because there is no bound object to Put.
        If (isEmbedded = false) Then
            PrivateLateBoundObject.Put
        End If
    End Sub
    
    '''This method returns the object path of the class
    Private Shared Function ConstructPath() As String
        ' Joins the namespace and the class name with a colon into a full class path.
        Return "root\CimV2:Win32_CollectionStatistics"
    End Function
    
    '''This static method is used to find all instances of the class on the specified scope.
    Public Shared Overloads Function GetInstances() As CollectionStatisticsCollection
        ' Passing Nothing for both lets the two-argument overload choose the scope and the default
        ' enumeration options.
        Return CollectionStatistics.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    '''This static method is used to find all instances of the class on the specified scope.
    Public Shared Overloads Function GetInstances(ByVal condition As String) As CollectionStatisticsCollection
        ' Routes to the three-argument query overload with a condition only, so every property is
        ' selected.
        Return CollectionStatistics.GetInstances(Nothing, condition, Nothing)
    End Function
    
    '''This static method is used to find all instances of the class on the specified scope.
    Public Shared Overloads Function GetInstances(ByVal selectedProperties As String()) As CollectionStatisticsCollection
        Return CollectionStatistics.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    '''This static method is used to find all instances of the class on the specified scope.
    Public Shared Overloads Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As CollectionStatisticsCollection
        Return CollectionStatistics.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    '''This overload of the GetInstances method allows you to specify the scope
    '''that will be used in the WMI enumeration.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As CollectionStatisticsCollection
        ' The scope is resolved in this order: the argument, then StaticScope, then a new scope
        ' pointed at root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (CollectionStatistics.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = CollectionStatistics.statMgmtScope
            End If
        End If
        Dim pathObj As New ManagementPath
        pathObj.ClassName = "Win32_CollectionStatistics"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object rather than through a query, so no condition or
        ' property selection applies here.
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        If (enumOptions Is Nothing) Then
            enumOptions = New EnumerationOptions()
            ' Defaults are used only when the caller passes none. EnsureLocatable makes each
            ' returned object carry its __PATH, __RELPATH and __SERVER values, which the
            ' SystemProperties wrapper reads.
            enumOptions.EnsureLocatable = true
        End If
        Return New CollectionStatisticsCollection(tmpMgmtClass.GetInstances(enumOptions))
    End Function
    
    '''This overload of the GetInstances method allows you to specify the scope
    '''that will be used in the WMI enumeration.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As CollectionStatisticsCollection
        Return CollectionStatistics.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    '''This overload of the GetInstances method allows you to specify the scope
    '''that will be used in the WMI enumeration.
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As CollectionStatisticsCollection
        Return CollectionStatistics.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''This overload of the GetInstances method allows you to specify the scope, select
    '''condition, and selected properties to retrieve for this object
    Public Shared Overloads Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As CollectionStatisticsCollection
        Dim tmpEnumOptions As EnumerationOptions
        Dim tmpMgmtObjSearch As ManagementObjectSearcher
        If (mgmtScope Is Nothing) Then
            If (CollectionStatistics.statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = CollectionStatistics.statMgmtScope
            End If
        End If
        ' SelectQuery builds WQL from the class name, the condition and the property list. A
        ' Nothing condition adds no WHERE clause, and a Nothing list selects all properties. For
        ' example, the list {"Stats"} with no condition gives SELECT Stats FROM
        ' Win32_CollectionStatistics.
        tmpMgmtObjSearch = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_CollectionStatistics", condition, selectedProperties))
        ' Unlike the enumeration overload, this overload always installs fresh locatable options
        ' and accepts none from the caller.
        tmpEnumOptions = New EnumerationOptions()
        tmpEnumOptions.EnsureLocatable = true
        tmpMgmtObjSearch.Options = tmpEnumOptions
        Return New CollectionStatisticsCollection(tmpMgmtObjSearch.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As CollectionStatistics
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses the same scope fallback as GetInstances, except that no scope argument is taken.
        If (CollectionStatistics.statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = CollectionStatistics.statMgmtScope
        End If
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        
        ' Spawns a new, unsaved instance from the class definition. The spawned object is a
        ' ManagementObject, so the bound constructor wraps it. Nothing reaches WMI until Put runs,
        ' through a setter with AutoCommit on or through CommitObject.
        Return New CollectionStatistics(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance from WMI through the bound ManagementObject.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''Class implements ICollection, thereby allowing it to be used within
    ''''For Each' loops.  Wrapping ManagementObjectCollection, this
    '''enumerator allows the user to obtain WMI class instances rather than
    '''the abstract ManagementBaseObject from other enumerators.
    Public Class CollectionStatisticsCollection
        Implements System.Collections.ICollection
        
        '''Private member variable to hold the ICollection
        Private ObjectCollection As ManagementObjectCollection
        
        '''enum proc to initialize object
        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ' Keeps a reference to the result set; items are wrapped only when they are enumerated
            ' or copied.
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        '''implementation of ICollection - read only property Count
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Passes the count straight through from the underlying
                ' ManagementObjectCollection.
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        '''implementation of ICollection - read only property IsSynchronized
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '''implementation of ICollection - read only property SyncRoot
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself as the lock object, not the inner collection's sync
                ' root.
                Return Me
            End Get
        End Property
        
        '''Type-safe CopyTo operation
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' First copies the raw ManagementObjects into the array, then replaces each copied
            ' slot with a wrapper. For example, with index 2 and three objects, slots 2, 3 and 4
            ' are filled and then rewrapped in place. The array's element type must therefore
            ' accept both ManagementObject and CollectionStatistics values.
            Me.ObjectCollection.CopyTo(array, index)
            Dim count As Integer = index
            Do While (count < (index + Me.ObjectCollection.Count))
                array.SetValue(New CollectionStatistics(CType(array.GetValue(count),System.Management.ManagementObject)), count)
                count = (count + 1)
            Loop
        End Sub
        
        '''Method to obtain enumerator for the collection
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.ICollection.GetEnumerator
            ' Each call creates a new enumerator over the inner collection, and items are wrapped
            ' one at a time as Current is read.
            Return New CollectionStatisticsEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''implements System.Collections.IEnumerator
        Public Class CollectionStatisticsEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator
            
            '''enum proc to initialize object
            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            '''property holds current object
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' A new wrapper is built on every read of Current. Two reads at the same
                    ' position therefore give distinct CollectionStatistics objects over the same
                    ' ManagementObject, and each one checks the object's class again.
                    Return New CollectionStatistics(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            '''increment to next object
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            '''reset current position to the start of the collection
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ' Delegates the rewind to the underlying WMI enumerator.
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''Default class that converts specified type to another type. This allows 
    '''the text box to display properly as text in the text box.
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' All behaviour comes from the converter registered for baseType; only ConvertTo adds a
        ''' rule of its own.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The converter is looked up once, when this converter is constructed, and reused for
            ' every call.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As [Object]) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar As System.Attribute()) As System.ComponentModel.PropertyDescriptorCollection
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
            ' When a designer context is present and the property reports that its value should
            ' not be serialized, an empty string is shown in place of the converted value. Without
            ' a context, the base converter alone decides the result.
            If (Not (context) Is Nothing) Then
                If (Not (context.PropertyDescriptor.ShouldSerializeValue(context.Instance))) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''Base class for embedded WMI object
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        '''Private variable to hold the contained WMI object.
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        ''' <summary>
        ''' Holds the same object the outer wrapper works on, so each property below reads the
        ''' current system value on demand.
        ''' </summary>
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property [GENUS]() As Integer
            Get
                ' System property names begin with two underscores. The numeric ones, __GENUS and
                ' __PROPERTY_COUNT, are cast to Integer.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [SUPERCLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [DYNASTY]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [RELPATH]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [PROPERTY_COUNT]() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [DERIVATION]() As String()
            Get
                ' The ancestor class names of the instance; CheckIfProperClass walks this same
                ' list.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [SERVER]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [PATH]() As String
            Get
                ' The full object path, filled in when the object is locatable, as the
                ' EnsureLocatable option in GetInstances requests.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
