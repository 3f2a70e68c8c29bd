' Wraps one instance of the WMI association class Win32_AssociatedBattery in a typed component and
' exposes its two reference keys, Antecedent and Dependent, as ManagementPath values. Each
' constructor either binds a live ManagementObject or wraps a ManagementBaseObject as an embedded
' object. The curObj field points at whichever one is in use, and the key properties read through
' it. Class-name checks against __CLASS and __DERIVATION guard every binding. Shared GetInstances
' and CreateInstance pick a scope in a fixed order: the argument, then StaticScope, then a new
' root\CimV2 scope. The nested collection and enumerator turn each ManagementObject into a wrapper
' only when it is read.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom


'''<summary>
'''The Win32_AssociatedBattery CIM association represents the association between a <A>Win32_Battery</A> and any logical devices powered by that battery.
''' </summary>
Public Class AssociatedBattery
    Inherits System.ComponentModel.Component
    
    ''' <summary>
    ''' Built once in each constructor over the same object that curObj names. It reads the
    ''' double-underscore system properties from that object on every request, so it never holds
    ''' stale copies.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ''' <summary>
    ''' Set only by the non-embedded constructors and stays Nothing in the embedded case. For that
    ''' reason Scope, Path and CommitObject test isEmbedded before they use it.
    ''' </summary>
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ''' <summary>
    ''' Backing value for AutoCommit. Every constructor sets it to True.
    ''' </summary>
    Private AutoCommitProp As Boolean
    
    ''' <summary>
    ''' Holds the object given to the ManagementBaseObject constructor. isEmbedded is True exactly
    ''' when this field is set.
    ''' </summary>
    Private embeddedObj As System.Management.ManagementBaseObject
    
    ''' <summary>
    ''' The object that ManagementClassName, LateBoundObject, Antecedent and Dependent read. It is
    ''' the live object or the embedded one, whichever the constructor bound.
    ''' </summary>
    Private curObj As System.Management.ManagementBaseObject
    
    Private isEmbedded As Boolean
    
    ''' <summary>
    ''' Namespace that CreateInstance uses when StaticScope is Nothing. GetInstances and
    ''' ConstructPath repeat the same text as literals, so a change here must also be made there.
    ''' </summary>
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ''' <summary>
    ''' Fallback for ManagementClassName while no object with a class path is bound, and the class
    ''' path that CreateInstance uses.
    ''' </summary>
    Private Shared CreatedClassName As String = "Win32_AssociatedBattery"
    
    ''' <summary>
    ''' Shared by every instance through StaticScope. When it is non-Nothing, it replaces the
    ''' default root\CimV2 scope in GetInstances and CreateInstance whenever no scope argument is
    ''' given.
    ''' </summary>
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New()
        ' With all three arguments Nothing, the main constructor skips the class check because
        ' path is Nothing, and it builds a ManagementObject with no path.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(keyAntecedent As System.Management.ManagementPath, keyDependent As System.Management.ManagementPath)
        ' ConstructPath turns the two keys into a full object path that names this class. The main
        ' constructor's check then matches on the class name alone, without building an object to
        ' inspect.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(AssociatedBattery.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(mgmtScope As System.Management.ManagementScope, keyAntecedent As System.Management.ManagementPath, keyDependent As System.Management.ManagementPath)
        ' Same as the two-key overload, but the ManagementObject is created in the given scope.
        ' The class check still matches on the name in the constructed path.
        Me.New(mgmtScope, New System.Management.ManagementPath(AssociatedBattery.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        ' This overload and the next two fill the missing scope, path or options with Nothing and
        ' defer to the main constructor.
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The check runs only when a path is given. At this point curObj is still Nothing, so
        ' ManagementClassName returns the constant. If the path names another class,
        ' CheckIfProperClass builds an object and checks its __DERIVATION, so a path to a subclass
        ' instance is accepted.
        If ((Not (path) Is Nothing)  _
                    AndAlso (Me.CheckIfProperClass(mgmtScope, path, getOptions) = false)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' Bound only after the check passes, so a mismatched path throws before any field besides
        ' the flags is set.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' From here on, ManagementClassName reads __CLASS from this object instead of returning
        ' the constant.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementObject)
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        ' The object must be of this class or derive from it. It is stored as given, not copied,
        ' so changes made through this wrapper show on the caller's object.
        If (Me.CheckIfProperClass(theObject) = True) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery'/> class that is bound to the indicated WMI object.
    ''' </summary>
    Public Sub New(theObject As System.Management.ManagementBaseObject)
        ' VB picks the ManagementObject overload for arguments whose static type is
        ' ManagementObject, so this one is reached only for values typed as ManagementBaseObject,
        ' such as embedded object property values.
        MyBase.New
        Me.AutoCommitProp = true
        Me.isEmbedded = false
        If (Me.CheckIfProperClass(theObject) = True) Then
            ' No ManagementObject is made here. For this instance Scope and Path return Nothing,
            ' their setters do nothing, and CommitObject writes nothing.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    '''Gets the namespace of the WMI class.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Returns the literal, not the namespace of the bound object, so it doesn't follow
            ' Scope or StaticScope.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts from the constant and switches to the bound object's __CLASS only when curObj
            ' has a class path. A Nothing or empty __CLASS falls back to the constant. For a bound
            ' subclass instance the result is the subclass name, which later class checks then
            ' compare against.
            Dim strRet As String = AssociatedBattery.CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing) _
                                OrElse (strRet = String.Empty)) Then
                        strRet = AssociatedBattery.CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '''<summary>
    '''Gets the system properties for this instance.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''<summary>
    '''Gets the embedded <see cref='System.Management.ManagementBaseObject'/> for this instance.
    ''' </summary>
    <Browsable(false),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns curObj, so in the embedded case this is the embedded object, not the
            ' ManagementObject field.
            Return Me.curObj
        End Get
    End Property
    
    '''<summary>
    '''Gets or sets the management scope of the object.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded instances have no scope of their own and report Nothing.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            End If
            Return Nothing
        End Get
        Set
            ' For embedded instances the new value is dropped without error.
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''Gets or set a value that specify whether auto commit is enabled or not.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(false)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''<summary>
    '''Gets or sets the WMI path.
    ''' </summary>
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' Embedded instances have no path and report Nothing.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            End If
            Return Nothing
        End Get
        Set
            If (Me.isEmbedded = false) Then
                ' The new path is checked against ManagementClassName, which at this point reads
                ' __CLASS of the currently bound object. The check uses Nothing for scope and
                ' options. A path that doesn't name that class by text makes CheckIfProperClass
                ' build an object for it and read its __DERIVATION.
                If (Me.CheckIfProperClass(Nothing, value, Nothing) = false) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''<summary>
    '''Gets or sets the default WMI namespace path where instances of this class may be found.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared. Setting it affects later calls from every caller, not just this instance.
            Return AssociatedBattery.statMgmtScope
        End Get
        Set
            AssociatedBattery.statMgmtScope = value
        End Set
    End Property
    
    '''<summary>
    '''The Antecedent reference represents the properties of a battery used with the logical device.
    ''' </summary>
    <Description("The Antecedent reference represents the properties of a battery used with the log"& _ 
        "ical device."),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
     Browsable(true)>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' The reference value is read as text and parsed into a new ManagementPath on each
            ' call, so editing the returned path doesn't change the object. An unset reference
            ' gives Nothing.
            If (Not (Me.curObj.Item("Antecedent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj.Item("Antecedent").ToString())
            End If
            Return Nothing
        End Get
    End Property
    
    '''<summary>
    '''The Dependent reference represents the properties of a logical device using the battery.
    ''' </summary>
    <Description("The Dependent reference represents the properties of a logical device using the ba"& _ 
        "ttery."),  _
     Browsable(true),  _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            ' Same pattern as Antecedent: a fresh ManagementPath parsed from the reference text,
            ' or Nothing when the value is absent.
            If (Not (Me.curObj.Item("Dependent")) Is Nothing) Then
                Return New System.Management.ManagementPath(Me.curObj.Item("Dependent").ToString())
            End If
            Return Nothing
        End Get
    End Property
    
    ''' <summary>
    ''' First tries a case-insensitive match, in the invariant culture, between the path's class
    ''' name and ManagementClassName. For example, a path naming win32_associatedbattery passes at
    ''' once. Otherwise it builds a ManagementObject from the same scope, path and options and
    ''' passes it to the object overload, which reads its system properties.
    ''' </summary>
    Private Function CheckIfProperClass(mgmtScope As System.Management.ManagementScope, path As System.Management.ManagementPath, OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return Me.CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    ''' <summary>
    ''' Accepts the object when its __CLASS matches ManagementClassName, ignoring case, or when any
    ''' entry of __DERIVATION does. __DERIVATION lists the ancestor classes, so an instance of a
    ''' subclass passes. It returns False when the class differs and __DERIVATION is Nothing.
    ''' </summary>
    Private Function CheckIfProperClass(theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Dim parentClasses As System.Array = CType(theObj("__DERIVATION"),System.Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim iCounter As Integer = 0
                ' Scans the ancestors in array order and returns True at the first
                ' case-insensitive match. If none match, control falls through to False.
                While (iCounter < parentClasses.Length)
                    If (0 = String.Compare(CType(parentClasses.GetValue(iCounter),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture)) Then
                        Return true
                    End If
                    iCounter = (iCounter + 1)
                End While
            End If
        End If
        Return false
    End Function
    
    '''<summary>
    '''Saves the object.
    ''' </summary>
    <Browsable(true)>  _
    Public Sub CommitObject()
        ' Writes the bound object back to WMI with Put. In the embedded case there is no
        ' ManagementObject, so the call does nothing.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. Their text is quoted,
    ''' with backslashes and quotes escaped. For example, keys A and D give
    ''' "root\CimV2:Win32_AssociatedBattery.Antecedent="A",Dependent="D"".
    ''' </summary>
    Private Shared Function ConstructPath(keyAntecedent As System.Management.ManagementPath, keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_AssociatedBattery"
        ' Backslashes are doubled before quotes are escaped. For example, key text a"b becomes
        ' a\"b. In the reverse order it would become a\\"b, because the backslash added before the
        ' quote would be doubled too.
        strPath = (strPath + ".Antecedent=""" + keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        strPath = (strPath + ",Dependent=""" + keyDependent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    '''<summary>
    '''Returns a collection of WMI objects.
    ''' </summary>
    Public Shared Function GetInstances() As AssociatedBatteryCollection
        ' Passes Nothing for scope and options, so the default scope order and the EnsureLocatable
        ' default below apply.
        Return AssociatedBattery.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(condition As String) As AssociatedBatteryCollection
        ' This overload and the other condition or property overloads fill the missing parts with
        ' Nothing and route to the query-based overload that takes a scope, a condition and a
        ' property list.
        Return AssociatedBattery.GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(selectedProperties() As String) As AssociatedBatteryCollection
        Return AssociatedBattery.GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(condition As String, selectedProperties() As String) As AssociatedBatteryCollection
        Return AssociatedBattery.GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, enumOptions As System.Management.EnumerationOptions) As AssociatedBatteryCollection
        ' Scope order: the argument, then StaticScope, then a new scope for root\CimV2. When
        ' StaticScope is used, the same shared object is passed on, not a copy.
        If (mgmtScope Is Nothing) Then
            If (AssociatedBattery.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = AssociatedBattery.statMgmtScope
            End If
        End If
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = "Win32_AssociatedBattery"
        pathObj.NamespacePath = "root\CimV2"
        ' Enumerates through the class object, so no WQL text is built and no filter or property
        ' list applies.
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Only when the caller passes no options are defaults made, with EnsureLocatable set so
        ' that each returned object carries a full path. Caller-supplied options are used
        ' unchanged.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New AssociatedBatteryCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String) As AssociatedBatteryCollection
        Return AssociatedBattery.GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, selectedProperties() As String) As AssociatedBatteryCollection
        Return AssociatedBattery.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(mgmtScope As System.Management.ManagementScope, condition As String, selectedProperties() As String) As AssociatedBatteryCollection
        If (mgmtScope Is Nothing) Then
            If (AssociatedBattery.statMgmtScope Is Nothing) Then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = AssociatedBattery.statMgmtScope
            End If
        End If
        ' SelectQuery builds the WQL from the class name, condition and property list. A Nothing
        ' condition adds no WHERE clause, and a Nothing list selects all properties.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery("Win32_AssociatedBattery", condition, selectedProperties))
        ' Unlike the enumeration overload, options are always created here with EnsureLocatable
        ' set, so callers cannot supply their own.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        ' The results are wrapped in AssociatedBatteryCollection, which makes AssociatedBattery
        ' objects only as items are read or copied.
        Return New AssociatedBatteryCollection(ObjectSearcher.Get)
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As AssociatedBattery
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' There is no scope parameter, so the new instance goes to StaticScope if it is set, or
        ' else to a new scope in CreatedWmiNamespace.
        If (AssociatedBattery.statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = AssociatedBattery.CreatedWmiNamespace
        Else
            mgmtScope = AssociatedBattery.statMgmtScope
        End If
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(AssociatedBattery.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
        ' constructor binds it. Nothing is written to WMI until CommitObject calls Put.
        Return New AssociatedBattery(tmpMgmtClass.CreateInstance)
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the bound instance from WMI at once. It works through the ManagementObject
        ' field, which only the non-embedded constructors set.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    '''Represents a collection of <see cref='AssociatedBattery'/> objects.
    ''' </summary>
    Public Class AssociatedBatteryCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' The underlying query or enumeration result. Count, IsSynchronized, CopyTo and
        ''' GetEnumerator all delegate to it.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        '''<summary>
        '''Initializes a new instance of the <see cref='AssociatedBatteryCollection'/> class.
        ''' </summary>
        Public Sub New(objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),  _
         Browsable(true)>  _
        ReadOnly Public Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        <Browsable(true),  _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
        ReadOnly Public Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        <Browsable(true),  _
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
        ReadOnly Public Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns the wrapper itself, not the inner collection's sync root.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
            ' First copies the raw ManagementObjects into the array, then replaces each copied
            ' slot with a wrapper. The array must therefore accept both types, as an Object array
            ' does. For example, index 2 with 3 items fills slots 2 to 4 and then overwrites those
            ' same slots.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' The end bound is index plus Count, so only the slots just filled are converted and
            ' earlier slots stay untouched.
            Do While (i < (index + Me.ObjectCollection.Count))
                array.SetValue(New AssociatedBattery(CType(array.GetValue(i),System.Management.ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wraps the inner enumerator so that each item comes out as an AssociatedBattery
            ' rather than a raw ManagementObject.
            Return New AssociatedBatteryEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>
        '''Represents the enumerator for the <see cref='WMI.WMIClasses.Win32.AssociatedBattery.AssociatedBatteryCollection'/>.
        ''' </summary>
        Public Class AssociatedBatteryEnumerator
            Implements System.Collections.IEnumerator
            
            ''' <summary>
            ''' Position state lives here. MoveNext and Reset only forward to it.
            ''' </summary>
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            '''<summary>
            '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery.AssociatedBatteryCollection.AssociatedBatteryEnumerator'/> class.
            ''' </summary>
            Public Sub New(objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            <Browsable(true),  _
             DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
            ReadOnly Public Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Builds a new wrapper on every read. Two reads at the same position give
                    ' distinct AssociatedBattery objects over the same ManagementObject.
                    Return New AssociatedBattery(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    '''Represents a type converter for WMI properties with a value type.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' Default converter for the wrapped value type. Every member except ConvertTo forwards to
        ''' it unchanged.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(baseType As System.Type)
            MyBase.New
            ' TypeDescriptor supplies the registered converter for baseType, so this class adds
            ' behaviour only on top of what that type already converts.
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
        
        Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
            ' When a context is given and its property descriptor reports that the value need not
            ' be serialized, an empty string is returned instead of a conversion. With no context,
            ' the call always goes to the base converter.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    '''Represents WMI system properties.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' Shares the bound object with the owning wrapper rather than taking a copy. Each getter
        ''' below reads its system property from it on demand.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        '''<summary>
        '''Initializes a new instance of the <see cref='WMI.WMIClasses.Win32.AssociatedBattery.ManagementSystemProperties'/> class.
        ''' </summary>
        Public Sub New(ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' __GENUS is read through CType, so the raw value is converted to Integer on each
                ' call.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [CLASS]() As String
            Get
                ' Brackets let the keyword CLASS serve as a property name. The value is the
                ' __CLASS text.
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Converted to Integer on each read, like GENUS.
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION comes back as a string array of ancestor classes, the same data
                ' CheckIfProperClass scans.
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                ' Brackets escape the keyword NAMESPACE. The value is the namespace text reported
                ' by the object itself.
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Unlike the outer class's Path property, this returns the __PATH text as a String
                ' rather than a ManagementPath.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
