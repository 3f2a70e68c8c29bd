Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Management

''' <summary>
''' Wraps one Win32_StartupCommand instance in root\CimV2. An instance is either bound to a
''' ManagementObject, which can be saved, deleted and moved by scope or path, or holds an
''' embedded ManagementBaseObject, which is read only. All data properties are read only, so
''' entries can be listed, inspected, committed and deleted but not edited through this class.
''' </summary>
Public Class StartupCommand
    Inherits System.ComponentModel.Component
    
    '''Private variable to hold the embedded property representing the instance.
    Private PrivateSystemProperties As ManagementSystemProperties
    
    '''Private variable to hold the contained ManagementObject
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
    '''Private variable to hold the AutoCommit behavior
    Private AutoCommitProp As Boolean = true
    
    '''The Constructor for the class
    Public Sub New()
        ' With no path the class check is skipped, and the wrapper holds a ManagementObject
        ' that has no path.
        Me.New(CType(Nothing,ManagementScope), CType(Nothing,System.Management.ManagementPath), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''Another Constructor for the class, which handles the keys
    Public Sub New(ByVal keyCommand As String, ByVal keyLocation As String, ByVal keyName As String, ByVal keyUser As String)
        ' All four key values together identify one entry. No scope is given, so the
        ' ManagementObject uses its default.
        Me.New(CType(Nothing,ManagementScope), New ManagementPath(StartupCommand.ConstructPath(keyCommand, keyLocation, keyName, keyUser)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''Another Constructor for the class, which handles the keys
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyCommand As String, ByVal keyLocation As String, ByVal keyName As String, ByVal keyUser As String)
        Me.New(mgmtScope, New ManagementPath(StartupCommand.ConstructPath(keyCommand, keyLocation, keyName, keyUser)), CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''Another Constructor for the class, which takes a path and options
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing,ManagementScope), path, getOptions)
    End Sub
    
    '''Another Constructor for the class, which takes a scope and a path
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''Another Constructor for the class, which takes a path
    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing,ManagementScope), path, CType(Nothing,System.Management.ObjectGetOptions))
    End Sub
    
    '''Another Constructor for the class, which takes a scope, a path and options
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New
        ' The class check runs before curObj is set, so ManagementClassName still returns the
        ' fixed name Win32_StartupCommand here. A Nothing path skips the check entirely.
        If ((Not (path) Is Nothing)  _
                    AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> true)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        Me.PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
        ' curObj is the object that every property getter and LateBoundObject read. It is set
        ' last so the class check above still compares against the fixed class name.
        Me.curObj = Me.PrivateLateBoundObject
    End Sub
    
    '''The ManagementObject used as the LateBoundObject
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New
        ' Overload resolution sends ManagementObject arguments here and other
        ' ManagementBaseObject values to the embedded constructor. The wrapper keeps the
        ' caller's reference, so both sides share one object.
        If (CheckIfProperClass(theObject) = true) Then
            Me.PrivateLateBoundObject = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(Me.PrivateLateBoundObject)
            Me.curObj = Me.PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''The ManagementBaseObject used as the embeddedObj
    Public Sub New(ByVal theObject As System.Management.ManagementBaseObject)
        MyBase.New
        If (CheckIfProperClass(theObject) = true) Then
            ' Embedded mode: PrivateLateBoundObject stays Nothing, and isEmbedded makes Scope,
            ' Path and CommitObject skip it. All values are read from theObject itself.
            Me.embeddedObj = theObject
            Me.PrivateSystemProperties = New ManagementSystemProperties(theObject)
            Me.curObj = Me.embeddedObj
            Me.isEmbedded = true
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
    '''Property returns the namespace of the WMI class.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed string; it does not reflect the namespace or machine of the current Scope.
            Return ("root\CimV2")
        End Get
    End Property
    
    '''Property returns the class name of the WMI class.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the fixed name Win32_StartupCommand in three cases: there is no
            ' object yet, the object has no class path, or its __CLASS is missing. The
            ' constructors' class checks depend on this fallback, since they run before curObj
            ' is set.
            Dim strRet As String = CreatedClassName
            If (Not (Me.curObj) Is Nothing) Then
                If (Not (Me.curObj.ClassPath) Is Nothing) Then
                    strRet = CType(Me.curObj("__CLASS"),String)
                    If ((strRet Is Nothing)  _
                                OrElse (strRet Is System.String.Empty)) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property
    
    '''Property pointing to an embedded object to get System properties of the WMI object.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            ' For a wrapper made by the parameterless constructor, these values come from a
            ' ManagementObject that has no path yet.
            Return Me.PrivateSystemProperties
        End Get
    End Property
    
    '''Property returning the underlying lateBound object.
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            Return Me.curObj
        End Get
    End Property
    
    '''The ManagementScope of the object
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' An embedded instance has no bound ManagementObject, so it reports no scope and
            ' its setter silently ignores the value.
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set
            If (Me.isEmbedded = false) Then
                Me.PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property
    
    '''Property to show the commit behavior for the WMI object.  If true, WMI object will automatically be saved after each
    '''property change.(ie  Put() is called after a property change).
    <Browsable(false), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return Me.AutoCommitProp
        End Get
        Set
            Me.AutoCommitProp = value
        End Set
    End Property
    
    '''The ManagementPath of the underlying ManagementObject
    <Browsable(true)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (Me.isEmbedded = false) Then
                Return Me.PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set
            ' The new path must name Win32_StartupCommand or a class derived from it.
            ' Otherwise ArgumentException is thrown and the old path stays. Embedded instances
            ' ignore the assignment.
            If (Me.isEmbedded = false) Then
                If (CheckIfProperClass(Nothing, value, Nothing) <> true) Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                Me.PrivateLateBoundObject.Path = value
            End If
        End Set
    End Property
    
    '''Public static scope property which is used by the various methods
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' Shared by every instance and thread. GetInstances and CreateInstance fall back
            ' to it when given no scope. The constructors never read it, so an instance built
            ' with no scope ignores it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
    '''A short textual description (one-line string) of the CIM_Setting object.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A short textual description (one-line string) of the CIM_Setting object.")> _
    Public ReadOnly Property Caption() As String
        Get
            Return CType(Me.curObj("Caption"),String)
        End Get
    End Property
    
    '''The Command property indicates the string representing the command line run by the startup command.
    '''Example: c:\winnt\notepad.exe myfile.txt.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Command property indicates the string representing the command line run by the startup command." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: c:\winnt\notepad.exe myfile.txt.")> _
    Public ReadOnly Property Command() As String
        Get
            Return CType(Me.curObj("Command"),String)
        End Get
    End Property
    
    '''A textual description of the CIM_Setting object.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("A textual description of the CIM_Setting object.")> _
    Public ReadOnly Property Description() As String
        Get
            Return CType(Me.curObj("Description"),String)
        End Get
    End Property
    
    '''The Location property indicates the path where the startup command resides on the disk file system.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Location property indicates the path where the startup command resides on the disk file system.")> _
    Public ReadOnly Property Location() As String
        Get
            Return CType(Me.curObj("Location"),String)
        End Get
    End Property
    
    '''The Name property indicates the filename of the startup command.
    '''Example: FindFast
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The Name property indicates the filename of the startup command." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: FindFast")> _
    Public ReadOnly Property Name() As String
        Get
            Return CType(Me.curObj("Name"),String)
        End Get
    End Property
    
    '''The identifier by which the CIM_Setting object is known.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The identifier by which the CIM_Setting object is known.")> _
    Public ReadOnly Property SettingID() As String
        Get
            Return CType(Me.curObj("SettingID"),String)
        End Get
    End Property
    
    '''The User property indicates the user name for whom this startup command will run.
    '''Example: mydomain\myname.
    <Browsable(true), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
     Description("The User property indicates the user name for whom this startup command will run." & Global.Microsoft.VisualBasic.ChrW(10) & "Example: mydomain\myname.")> _
    Public ReadOnly Property User() As String
        Get
            Return CType(Me.curObj("User"),String)
        End Get
    End Property
    
    ''' <summary>
    ''' Fast path: the path's own class name equals Win32_StartupCommand, compared
    ''' case-insensitively with the invariant culture. Otherwise a ManagementObject is built
    ''' from the same scope, path and options, and its system properties decide. This lets a
    ''' path that names a class derived from Win32_StartupCommand pass as well.
    ''' </summary>
    Private Function CheckIfProperClass(ByVal mgmtScope As ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        If ((Not (path) Is Nothing)  _
                    AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            Return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function
    
    Private Function CheckIfProperClass(ByVal theObj As System.Management.ManagementBaseObject) As Boolean
        If ((Not (theObj) Is Nothing)  _
                    AndAlso (String.Compare(CType(theObj("__CLASS"),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return true
        Else
            ' __DERIVATION lists the superclass chain of the object's class, so a match
            ' anywhere in it means the object is a kind of Win32_StartupCommand. When the
            ' array is Nothing the result is false.
            Dim parents As Array = CType(theObj("__DERIVATION"),Array)
            If (Not (parents) Is Nothing) Then
                Dim i As Integer
                For i = 0 To (parents.Length - 1)
                    If (String.Compare(CType(parents.GetValue(i),String), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return true
                    End If
                Next
            End If
        End If
        Return false
    End Function
    
    '''Explicit Commit of the contained WMI object
    <Browsable(true)> _
    Public Sub CommitObject()
        ' Does nothing for embedded instances; for a bound instance Put writes the object to
        ' WMI.
        If (Me.isEmbedded = false) Then
            Me.PrivateLateBoundObject.Put
        End If
    End Sub
    
    ''' <summary>
    ''' Builds an object path from all four keys, each wrapped in double quotes, with
    ''' backslashes and quotes escaped.
    ''' Example: Command "a.exe", Location "Startup", Name "A" and User "Public" give
    ''' root\CimV2:Win32_StartupCommand.Command="a.exe",Location="Startup",Name="A",User="Public".
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyCommand As String, ByVal keyLocation As String, ByVal keyName As String, ByVal keyUser As String) As String
        Dim strPath As String = "root\CimV2:Win32_StartupCommand"
        strPath = System.String.Concat(strPath, ".Command="+"""" + keyCommand.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = System.String.Concat(strPath, ",Location="+"""" + keyLocation.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = System.String.Concat(strPath, ",Name="+"""" + keyName.Replace("\", "\\").Replace("""", "\""") + """")
        strPath = System.String.Concat(strPath, ",User="+"""" + keyUser.Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function
    
    '''Method to get the collection of the WMI objects
    Public Shared Function GetInstances() As StartupCommandCollection
        Return GetInstances(CType(Nothing,ManagementScope), CType(Nothing,System.Management.EnumerationOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String) As StartupCommandCollection
        Return GetInstances(Nothing, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal selectedProperties() As String) As StartupCommandCollection
        Return GetInstances(Nothing, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties() As String) As StartupCommandCollection
        Return GetInstances(Nothing, condition, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As StartupCommandCollection
        ' Scope resolution order: the caller's scope, then StaticScope, then a new scope on
        ' root\CimV2. The new scope is not stored back into StaticScope.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                ' Only the namespace is set and no server is given, so the default scope
                ' targets the local machine.
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim pathObj As ManagementPath = New ManagementPath
        pathObj.ClassName = "Win32_StartupCommand"
        pathObj.NamespacePath = "root\CimV2"
        Dim clsObject As ManagementClass = New ManagementClass(mgmtScope, pathObj, Nothing)
        ' EnsureLocatable is forced only when the caller passes no options; caller options are
        ' used unchanged. With it set, each returned object carries its own path system
        ' properties.
        If (enumOptions Is Nothing) Then
            enumOptions = New System.Management.EnumerationOptions
            enumOptions.EnsureLocatable = true
        End If
        Return New StartupCommandCollection(clsObject.GetInstances(enumOptions))
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String) As StartupCommandCollection
        Return GetInstances(mgmtScope, condition, Nothing)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal selectedProperties() As String) As StartupCommandCollection
        Return GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function
    
    Public Shared Function GetInstances(ByVal mgmtScope As ManagementScope, ByVal condition As String, ByVal selectedProperties() As String) As StartupCommandCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope
                mgmtScope.Path.NamespacePath = "root\CimV2"
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        ' condition becomes the WHERE clause of a WQL select on Win32_StartupCommand. Nothing
        ' for condition means no filter, and Nothing for selectedProperties selects every
        ' property.
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_StartupCommand", condition, selectedProperties))
        ' This overload takes no options from the caller, so EnsureLocatable is always on for
        ' query results.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = true
        ObjectSearcher.Options = enumOptions
        Return New StartupCommandCollection(ObjectSearcher.Get)
    End Function
    
    '''Method to create a STARTUPCOMMAND object instance from a WMI object of this class
    <Browsable(true)> _
    Public Shared Function CreateInstance() As StartupCommand
        ' The new instance exists only in memory until CommitObject calls Put. It wraps a
        ' ManagementObject rather than an embedded object, so Scope, Path, CommitObject and
        ' Delete all act on it.
        Dim mgmtScope As ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New ManagementScope
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' The path holds only the class name; the namespace comes from the scope chosen above.
        Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
        Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
        Return New StartupCommand(tmpMgmtClass.CreateInstance)
    End Function
    
    '''Deletes the underlying object from the WMI namespace.
    <Browsable(true)> _
    Public Sub Delete()
        Me.PrivateLateBoundObject.Delete
    End Sub
    
    '''Member variable to store the 'system property' namespace reference.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
    '''Member variable to store the 'system property' class name reference.
    Private Shared CreatedClassName As String = "Win32_StartupCommand"
    
    '''Private storage of the static scope member variable.
    Private Shared statMgmtScope As ManagementScope = Nothing
    
    '''Embedded object pointer if it is initialized on an embedded object
    Private embeddedObj As System.Management.ManagementBaseObject
    
    '''Underlying lateBound object
    Private curObj As System.Management.ManagementBaseObject
    
    '''Flag indicating if the object is silently initialized to an embedded object
    Private isEmbedded As Boolean = false
    
    '''Collection of StartupCommand objects. This enumerates though all the instances of
    '''Win32_StartupCommand WMI object and wraps it as a StartupCommand object.
    Public Class StartupCommandCollection
        Implements System.Collections.ICollection
        
        '''Underlying ManagementObjectCollection to hold the result of Get operation. Actual 'work' is done here.
        Private ObjectCollection As System.Management.ManagementObjectCollection
        
        '''Constructor to create the StartupCommand collection from a given ManagementObjectCollection
        Public Sub New(ByVal objCollection As System.Management.ManagementObjectCollection)
            MyBase.New
            Me.ObjectCollection = objCollection
        End Sub
        
        '''Gets the total count of object in this collection
        Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
            Get
                Return Me.ObjectCollection.Count
            End Get
        End Property
        
        '''Flag to mark if the object is synchronized.
        Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
            Get
                Return Me.ObjectCollection.IsSynchronized
            End Get
        End Property
        
        '''Method to synchronously enumerate through the collection. SyncRoot simply returns the current object. 
        Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
            Get
                ' Returns this wrapper, not the inner collection's SyncRoot. Locking it
                ' therefore does not coordinate with code that locks the
                ' ManagementObjectCollection.
                Return Me
            End Get
        End Property
        
        '''Method to copy the collection to an Array.
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
            ' The target array must accept both ManagementObject and StartupCommand values,
            ' such as an Object array. The first step fills it with ManagementObjects, and the
            ' loop then replaces each one with a wrapper.
            Me.ObjectCollection.CopyTo(array, index)
            Dim i As Integer
            For i = index To (index + Me.ObjectCollection.Count - 1)
                array.SetValue(New StartupCommand(CType(array.GetValue(i),System.Management.ManagementObject)), i)
            Next
        End Sub
        
        '''Returns an enumerator for this collection which in turn enumerates though the StartupCommand objects.
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            ' Wrappers are created lazily, one per element as the enumeration advances.
            Return New StartupCommandCollection.StartupCommandEnumerator(Me.ObjectCollection.GetEnumerator)
        End Function
        
        '''Enumerator class to enumerate through StartupCommand object collection.
        Public Class StartupCommandEnumerator
            Implements System.Collections.IEnumerator
            
            '''Underlying System.Management.ManagementObjectCollection.ManagementObjectEnumerator to perform the work.
            Private ObjectEnumerator As System.Management.ManagementObjectCollection.ManagementObjectEnumerator
            
            Public Sub New(ByVal objEnum As System.Management.ManagementObjectCollection.ManagementObjectEnumerator)
                MyBase.New
                Me.ObjectEnumerator = objEnum
            End Sub
            
            '''Returns the current StartupCommand object in the enumeration.
            Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    ' Each read of Current builds a new wrapper and reruns the class check, so
                    ' two reads at the same position give two different StartupCommand
                    ' objects.
                    Return New StartupCommand(CType(Me.ObjectEnumerator.Current,System.Management.ManagementObject))
                End Get
            End Property
            
            '''Moves to the nex object in the enumeration.
            Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Me.ObjectEnumerator.MoveNext
            End Function
            
            '''Resets the enumeration to the begining.
            Public Sub Reset() Implements System.Collections.IEnumerator.Reset
                Me.ObjectEnumerator.Reset
            End Sub
        End Class
    End Class
    
    '''TypeConverter to handle null values for ValueType properties
    Public Class WMIValueTypeConverter
        Inherits System.ComponentModel.TypeConverter
        
        '''Underlying type converter.
        Private baseConverter As System.ComponentModel.TypeConverter
        
        '''Constructor to create the converter.
        Public Sub New(ByVal baseType As System.Type)
            ' Every member except ConvertTo forwards to the converter registered for baseType.
            MyBase.New
            Me.baseConverter = System.ComponentModel.TypeDescriptor.GetConverter(baseType)
        End Sub
        
        '''CanConvert functions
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
        
        '''Overloaded ConvertTo function which takes care of the 'Nothing' associated with the underlying
        '''value properties
        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When a context is given it must carry a PropertyDescriptor. A property whose
            ' value should not be serialized converts to an empty string whatever the
            ' destination type; otherwise the base converter decides.
            If (Not (context) Is Nothing) Then
                If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = false) Then
                    Return ""
                End If
            End If
            Return Me.baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class
    
    '''Embedded class to represent WMI system Properties.
    <System.ComponentModel.TypeConverterAttribute(GetType(System.ComponentModel.ExpandableObjectConverter))> _
    Public Class ManagementSystemProperties
        
        '''Property to hold the underlying lateBound object
        Private PrivateLateBoundObject As System.Management.ManagementBaseObject
        
        '''The Constructor to initialize the class.
        Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New
            ' Keeps a reference to the given object, so the values track that object's current
            ' state.
            Me.PrivateLateBoundObject = ManagedObject
        End Sub
        
        '''Property to expose the genus of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property GENUS() As Integer
            Get
                ' CType turns a Nothing value into 0, so a missing __GENUS reads as 0;
                ' PROPERTY_COUNT behaves the same way.
                Return CType(Me.PrivateLateBoundObject("__GENUS"),Integer)
            End Get
        End Property
        
        '''Property to expose the class name of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property [CLASS]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__CLASS"),String)
            End Get
        End Property
        
        '''Property to expose the superclass name of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SUPERCLASS"),String)
            End Get
        End Property
        
        '''Property to expose the top-level class name of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property DYNASTY() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__DYNASTY"),String)
            End Get
        End Property
        
        '''Property to get the relative path of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property RELPATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__RELPATH"),String)
            End Get
        End Property
        
        '''Property to expose the number of properties of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                Return CType(Me.PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
            End Get
        End Property
        
        '''Property exposing a string value indicating the hierarchy of the class of WMI object.
        <Browsable(true)> _
        Public ReadOnly Property DERIVATION() As String()
            Get
                Return CType(Me.PrivateLateBoundObject("__DERIVATION"),String())
            End Get
        End Property
        
        '''Property to get the name of the server that hosts the ManagementObject.
        <Browsable(true)> _
        Public ReadOnly Property SERVER() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__SERVER"),String)
            End Get
        End Property
        
        '''Property to get the name of the WMI namespace in which the ManagementObject resides.
        <Browsable(true)> _
        Public ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__NAMESPACE"),String)
            End Get
        End Property
        
        '''Property to get the full path of the WMI object.
        <Browsable(true)> _
        Public ReadOnly Property PATH() As String
            Get
                Return CType(Me.PrivateLateBoundObject("__PATH"),String)
            End Get
        End Property
    End Class
End Class
