' Wraps instances of the Win32_PrinterShare association in the root\CimV2 namespace as a
' designer-friendly component, exposing its two reference keys as ManagementPath values.
' Constructors either bind a ManagementObject (from a path, from the two key references, or from
' an existing object) or hold an embedded ManagementBaseObject, and every one of them first
' verifies the class through __CLASS or __DERIVATION. All property reads go through curObj, which
' points at whichever of the two objects is in use. The shared GetInstances overloads choose a
' scope in a fixed order (the argument, then StaticScope, then a new scope on root\CimV2) and
' return a collection whose enumerator wraps each result only when it is read. CreateInstance
' produces an unsaved instance that exists in WMI only after CommitObject calls Put, and
' StaticScope is shared state read by every shared method.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Globalization
Imports System.Collections


'''<summary>
''' The Win32_PrinterShare class is an association between Win32_Printer and Win32_Share. During installation of the printer, if shared, a Win32_PrinterShare instance is created, associating the network share with the local printer.
'''</summary>
Public Class PrinterShare
    Inherits System.ComponentModel.Component
    
    ' Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    ' Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_PrinterShare"
    
    ' Private member variable to hold the ManagementScope which is used by the various methods.
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing
    
    ''' <summary>
    ''' Built in each constructor over the same object that curObj points at, so the system
    ''' properties always reflect the wrapped WMI object rather than a snapshot.
    ''' </summary>
    Private PrivateSystemProperties As ManagementSystemProperties
    
    ' Underlying lateBound WMI object.
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    ' Member variable to store the 'automatic commit' behavior for the class.
    Private AutoCommitProp As Boolean
    
    ' Private variable to hold the embedded property representing the instance.
    Private embeddedObj As System.Management.ManagementBaseObject
    
    'The current WMI object used
    Private curObj As System.Management.ManagementBaseObject
    
    'Flag to indicate if the instance is an embedded object.
    Private isEmbedded As Boolean
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New()
        ' With no path, the class check in the main constructor is skipped and the wrapped
        ' ManagementObject has no path until Path is set or CreateInstance is used instead.
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' The path built by ConstructPath always names Win32_PrinterShare, so the main
        ' constructor's class check succeeds on the name alone without reading the object.
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(PrinterShare.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        ' Same as the key-based constructor above, but the object is resolved in the given scope
        ' instead of the default one.
        Me.New(mgmtScope, New System.Management.ManagementPath(PrinterShare.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        ' Main constructor that all path-based overloads funnel into; AutoCommitProp and
        ' isEmbedded get their defaults before any check can throw.
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' A Nothing path skips validation. A non-Nothing path whose class is not
        ' Win32_PrinterShare, and does not derive from it, raises ArgumentException before any
        ' field is set.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        ' The ManagementObject is created with the same scope, path and options that the check
        ' used, so what was validated is what gets wrapped.
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        ' Wraps an already retrieved object, as the collection and enumerator do for each query
        ' result; the object is used as is, without being copied.
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        ' Accepts the object when its __CLASS is Win32_PrinterShare or when Win32_PrinterShare
        ' appears in its __DERIVATION list, so instances of derived classes are accepted too.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''<summary>
    ''' Initializes a new instance of the PrinterShare class. This constructor is used to create an embedded instance.
    '''</summary>
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        ' Embedded mode: the object is held in embeddedObj and PrivateLateBoundObject stays
        ' Nothing, so Scope and Path return Nothing and their setters and CommitObject do nothing.
        MyBase.New
        AutoCommitProp = true
        isEmbedded = false
        If (CheckIfProperClass(theObject) = true) Then
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = Me.embeddedObj
            ' Set only after the class check passes; when the check fails the constructor throws
            ' and the flag keeps its false default.
            isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed value that matches CreatedWmiNamespace; it does not change when Scope points
            ' at another server or namespace.
            Return "root\CimV2"
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Starts with the constant name. It is replaced by the live __CLASS only when an
            ' object with a class path is wrapped, so during construction, when curObj is still
            ' Nothing, the constant is returned.
            Dim strRet As String = PrinterShare.CreatedClassName
            If (Not (curObj) Is Nothing) Then
                If (Not (curObj.ClassPath) Is Nothing) Then
                    strRet = CType(curObj("__CLASS"),String)
                    ' An empty or missing __CLASS, as an unbound object can report, falls back to
                    ' the constant name so that class comparisons still have a name to match.
                    If ((strRet Is Nothing)  _
                                OrElse (strRet = String.Empty)) Then
                        strRet = PrinterShare.CreatedClassName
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
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object or the ManagementObject, whichever curObj holds, giving
            ' callers direct access to properties this class does not expose.
            Return curObj
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects have no scope of their own, so Nothing is returned and assignments
            ' are ignored rather than raising an error.
            if (isEmbedded = false) then
                Return Me.PrivateLateBoundObject.Scope
            else
                Return Nothing
            end if
        End Get
        Set
            if (isEmbedded = false) then
                Me.PrivateLateBoundObject.Scope = value
            end if
        End Set
    End Property
    
    <Browsable(false),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            AutoCommitProp = value
        End Set
    End Property
    
    <Browsable(true)>  _
    Public Property Path() As System.Management.ManagementPath
        Get
            ' A new path is validated before it is assigned, so an instance of the wrong class can
            ' never be rebound through this setter; in embedded mode the value is ignored.
            if (isEmbedded = false) then
                Return Me.PrivateLateBoundObject.Path
            else
                return nothing
            end if
        End Get
        Set
            if (isEmbedded = false) then
                ' The check runs with a Nothing scope and options. A path whose class name matches
                ' passes by name; any other path is resolved and its __CLASS and __DERIVATION are
                ' inspected.
                if (CheckIfProperClass(nothing, value, nothing) <> true) then
                    throw new System.ArgumentException("Class name does not match.")
                end if
                Me.PrivateLateBoundObject.Path = value
            end if
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every PrinterShare: once set, GetInstances without a scope and
            ' CreateInstance use it instead of creating a new scope on root\CimV2.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Win32_Printer antecedent reference indicates the Win32_Printer represent"& _
        "ing the local printer shared in this association.")>  _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' Reference properties come back as object path text. Each call wraps that text in a
            ' new ManagementPath and returns Nothing when the reference is not set.
            If (Not (curObj("Antecedent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Antecedent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    <Browsable(true),  _
     DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),  _
     DescriptionAttribute("The Win32_Share dependent referenceindicates the Win32_Share representing th"& _
        "e network share of the printer in this association.")>  _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            ' Same handling as Antecedent, for the share side of the association.
            If (Not (curObj("Dependent")) Is Nothing) Then
                Return New System.Management.ManagementPath(curObj("Dependent").ToString)
            Else
                Return Nothing
            End If
        End Get
    End Property
    
    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' Cheap test first: a path whose ClassName equals the expected name, ignoring case and
        ' culture, is accepted as is. Only a Nothing path or a different name leads to building an
        ' object and checking its class data.
        if ((path Is Nothing)  _
                    OrElse (0 <> String.Compare(path.ClassName, Me.ManagementClassName, true, CultureInfo.InvariantCulture))) then
            return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        else
            return true
        end if
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        ' Exact match on __CLASS, ignoring case. For example win32_printershare matches
        ' Win32_PrinterShare.
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (0 = String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture))) Then
            Return true
        Else
            ' __DERIVATION lists every superclass of the object's class, so a class derived from
            ' Win32_PrinterShare is accepted when the name appears anywhere in that list.
            Dim parentClasses As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parentClasses) Is Nothing) Then
                Dim count As Integer = 0
                count = 0
                Do While (count < parentClasses.Length)
                    ' Each entry is compared without regard to case or culture, and the loop
                    ' returns true on the first match; a list without a match ends in false.
                    If (0 = String.Compare(CType(parentClasses.GetValue(count),String), Me.ManagementClassName, true, CultureInfo.InvariantCulture)) Then
                        Return true
                    End If
                    count = (count + 1)
                Loop
            End If
        End If
        Return false
    End Function
    
    <Browsable(true)>  _
    Public Sub CommitObject()
        if (isEmbedded = false) then
            ' Put writes the current property values to WMI, which is what makes an instance from
            ' CreateInstance exist in WMI; embedded objects have no path to write to, so nothing
            ' happens.
            Me.PrivateLateBoundObject.Put
        end if
    End Sub
    
    ''' <summary>
    ''' Both keys must be non-Nothing, because ToString is called on each. For example,
    ''' antecedent text A and dependent text D give
    ''' root\CimV2:Win32_PrinterShare.Antecedent="A",Dependent="D". The key texts are quoted,
    ''' with their backslashes and quotes escaped.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_PrinterShare"
        ' Backslashes are doubled before quotes are escaped, so the backslash added for a quote is
        ' not doubled again. For example, a\b"c becomes a\\b\"c, whereas the reverse order would
        ' give a\\b\\"c.
        strPath = String.Concat(strPath, (".Antecedent=""" + keyAntecedent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        strPath = String.Concat(strPath, (",Dependent=""" + keyDependent.ToString.Replace("\", "\\").Replace("""", "\""") + """"))
        Return strPath
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class.
    '''</summary>
    Public Shared Function GetInstances() As PrinterShareCollection
        ' Passes Nothing for both arguments, so the scope comes from StaticScope or a new
        ' root\CimV2 scope, and default enumeration options are used.
        Return PrinterShare.GetInstances(CType(Nothing,System.Management.ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which match the given condition.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String) As PrinterShareCollection
        ' Routed to the query-based overload, so the condition becomes the WHERE part of a WQL
        ' SELECT on Win32_PrinterShare.
        Return PrinterShare.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, CType(Nothing,String()))
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which only include the specified properties.
    '''</summary>
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As PrinterShareCollection
        ' The Nothing condition means no WHERE clause, so every instance is returned, limited to
        ' the listed properties.
        Return PrinterShare.GetInstances(CType(Nothing,System.Management.ManagementScope), Nothing, selectedProperties)
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which match the given condition and include the specified properties.
    '''</summary>
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As PrinterShareCollection
        Return PrinterShare.GetInstances(CType(Nothing,System.Management.ManagementScope), condition, selectedProperties)
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which can be reached using the given management scope.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As PrinterShareCollection
        ' Scope resolution order: the argument wins, then StaticScope, and only then a new scope
        ' whose namespace is set to root\CimV2.
        if (mgmtScope Is Nothing) then
            if (statMgmtScope Is Nothing) then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = PrinterShare.CreatedWmiNamespace
            else
                mgmtScope = statMgmtScope
            end if
        end if
        ' The class path carries its namespace explicitly, alongside the scope's namespace.
        Dim pathObj As System.Management.ManagementPath = New System.Management.ManagementPath
        pathObj.ClassName = PrinterShare.CreatedClassName
        pathObj.NamespacePath = PrinterShare.CreatedWmiNamespace
        Dim clsObject As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, pathObj, Nothing)
        ' Options the caller supplies are used unchanged. Only when none are given are new options
        ' created with EnsureLocatable set, so that the returned objects carry enough path
        ' information to be put or deleted later.
        if (enumOptions Is Nothing) then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        end if
        ' Enumerates the class's instances directly, without a query; each result is wrapped as a
        ' PrinterShare only when the collection is enumerated or copied.
        Return New PrinterShareCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which can be reached using the given management scope and match the given condition.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As PrinterShareCollection
        Return PrinterShare.GetInstances(mgmtScope, condition, CType(Nothing,String()))
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which can be reached using the given management scope.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties() As String) As PrinterShareCollection
        Return PrinterShare.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    '''<summary>
    ''' Returns a collection of all instances of this WMI class which can be reached using the given management scope, match the given condition and include the specified properties.
    '''</summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As PrinterShareCollection
        ' Same scope resolution order as the enumeration overload: argument, then StaticScope,
        ' then a new root\CimV2 scope.
        if (mgmtScope Is Nothing) then
            if (statMgmtScope Is Nothing) then
                mgmtScope = New System.Management.ManagementScope
                mgmtScope.Path.NamespacePath = PrinterShare.CreatedWmiNamespace
            else
                mgmtScope = statMgmtScope
            end if
        end if
        ' SelectQuery builds a WQL SELECT on Win32_PrinterShare from the condition and the
        ' property list; a Nothing condition leaves out the WHERE clause, and a Nothing list
        ' selects every property.
        Dim ObjectSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(PrinterShare.CreatedClassName, condition, selectedProperties))
        ' Unlike the enumeration overload, these options are always created here with
        ' EnsureLocatable set, since this overload takes no options argument.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New PrinterShareCollection(ObjectSearcher.Get())
    End Function
    
    <Browsable(true)>  _
    Public Shared Function CreateInstance() As PrinterShare
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        ' Uses StaticScope when it is set, and otherwise a new scope on root\CimV2; there is no
        ' overload that takes a scope.
        if (statMgmtScope Is Nothing) then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        else
            mgmtScope = statMgmtScope
        end if
        Dim mgmtPath As System.Management.ManagementPath = New System.Management.ManagementPath(PrinterShare.CreatedClassName)
        Dim tmpMgmtClass As System.Management.ManagementClass = New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' CreateInstance on the class returns a ManagementObject, so the ManagementObject
        ' constructor is chosen and the new object passes the class check. It is not written to
        ' WMI until CommitObject is called.
        Return New PrinterShare(tmpMgmtClass.CreateInstance())
    End Function
    
    <Browsable(true)>  _
    Public Sub Delete()
        ' Removes the instance from WMI through its path; the wrapper object itself stays usable
        ' for reading its cached values.
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''<summary>
    ''' Enumerator implementation for enumerating instances of the class.
    '''</summary>
    Public Class PrinterShareCollection
        Implements System.Collections.ICollection
        
        ''' <summary>
        ''' Query or enumeration result that this collection wraps; its items stay raw
        ''' ManagementObjects until they are read.
        ''' </summary>
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            ObjectCollection = objCollection
        End Sub
        
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                ' Delegates to the wrapped collection, so the count equals the number of returned
                ' WMI objects.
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
                ' The wrapper itself is the lock object, not the SyncRoot of the wrapped
                ' collection.
                Return Me
            End Get
        End Property
        
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The raw ManagementObjects are copied first and then replaced in place, so the target
            ' array must be able to hold both ManagementObject and PrinterShare values, for
            ' example an Object array.
            ObjectCollection.CopyTo(array, index)
            Dim nCtr As Integer
            ' Covers exactly the slots just filled. For example, with index 2 and 3 items, slots 2
            ' to 4 are wrapped and the other slots are left untouched.
            For nCtr = index To (index + ObjectCollection.Count - 1)
                array.SetValue(New PrinterShare(CType(array.GetValue(nCtr),System.Management.ManagementObject)), nCtr)
            Next
        End Sub
        
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Each call starts a fresh enumeration of the wrapped collection.
            Return New PrinterShareEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''<summary>
        ''' Enumerator implementation for enumerating instances of the class.
        '''</summary>
        Public Class PrinterShareEnumerator
            Implements System.Collections.IEnumerator
            
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                ObjectEnumerator = objEnum
            End Sub
            
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new PrinterShare with its own class check, so
                    ' two reads of the same position yield distinct wrappers around the same
                    ' object.
                    Return New PrinterShare(CType(ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                ' Advancing and resetting are passed straight to the underlying WMI enumerator.
                Return ObjectEnumerator.MoveNext
            End Function
            
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''<summary>
    ''' TypeConverter to handle null values for ValueType properties
    '''</summary>
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        ''' <summary>
        ''' Converter for the wrapped value type; every override except ConvertTo passes its call
        ''' straight through to it.
        ''' </summary>
        Private baseConverter As System.ComponentModel.TypeConverter
        
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New
            ' The converter is looked up once, in the constructor, from the type passed in.
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertFrom(context, srcType)
        End Function
        
        Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return Me.baseConverter.CanConvertTo(context, destinationType)
        End Function
        
        Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return Me.baseConverter.ConvertFrom(context, culture, value)
        End Function
        
        Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return Me.baseConverter.CreateInstance(context, dictionary)
        End Function
        
        Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetCreateInstanceSupported(context)
        End Function
        
        Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return Me.baseConverter.GetProperties(context, value, attributeVar)
        End Function
        
        Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetPropertiesSupported(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return Me.baseConverter.GetStandardValues(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesExclusive(context)
        End Function
        
        Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return Me.baseConverter.GetStandardValuesSupported(context)
        End Function
        
        Public Overloads Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a context is given and its property descriptor reports that the instance's
            ' value should not be serialized, an empty string is shown and the base converter is
            ' never called; without a context the base converter always runs.
            If ((Not (context) Is Nothing)  _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false)) Then
                Return ""
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''<summary>
    ''' Class containing object's system properties
    '''</summary>
    <TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>  _
    Public Class ManagementSystemProperties
        
        ''' <summary>
        ''' The object whose system properties are read; it is the same object the owning
        ''' PrinterShare reads through curObj.
        ''' </summary>
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        Public Sub New(ByVal ManagedObject As System.Management.ManagementBaseObject)
            MyBase.New
            ' The object is stored and not copied, so each getter reads the current system
            ' property value at the moment it is called.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        <Browsable(true)>  _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' Under Option Strict Off, CType on a missing value gives 0 for Integer properties
                ' and Nothing for String properties.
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
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property DERIVATION() As String()
            Get
                ' __DERIVATION holds the superclass names, the same list CheckIfProperClass scans
                ' to accept derived classes.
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
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        <Browsable(true)>  _
        Public ReadOnly Property PATH() As String
            Get
                ' Full object path, including server and namespace, as reported by WMI; an object
                ' that has not been saved may report no path.
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
