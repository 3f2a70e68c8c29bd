' Wraps one WMI association instance, linking a logical device to a data file, as a typed
' component that reads its two reference keys and its purpose values from an underlying
' ManagementBaseObject. A wrapper is either bound to a live ManagementObject located by path,
' which CommitObject can save and Delete can remove, or it holds an embedded object, in which case
' Scope, Path and CommitObject do nothing. Shared GetInstances overloads list or query instances
' and pass the raw result to a nested collection, whose enumerator wraps each object only when it
' is read. Enumeration and CreateInstance use StaticScope when no scope is given, and otherwise
' build a fresh scope for root\CimV2. The nested type converter and system-properties class shape
' how instances appear in a property grid.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom

	
''' <summary>
''' Every typed property reads through curObj, so the same getters serve live and embedded instances
''' alike.
''' </summary>
Public Class CIMLogicalDeviceCIMDataFile
    Inherits System.ComponentModel.Component
	
	Private PrivateSystemProperties As ManagementSystemProperties   'System properties member
	''' <summary>
	''' Stays Nothing for wrappers built from a plain ManagementBaseObject, which is why Scope, Path
	''' and CommitObject test isEmbedded before touching it.
	''' </summary>
	Private PrivateLateBoundObject As System.Management.ManagementObject 'Underlying lateBound object
	Private AutoCommitProp As Boolean = True                    'Value indicating whether AutoCommit is enabled
	
	'Private variable to hold the embedded property representing the instance
	Private embeddedObj As System.Management.ManagementBaseObject
	
	'The current WMI object used
	Private curObj As ManagementBaseObject
	
	'Flag indicating if the object is an embedded object.
	Private isEmbedded As Boolean = False
	
    'Static property to hold the WMI namespace 
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
	
    'Property to hold the WMI class name
    Private Shared CreatedClassName As String = "Win32_CIMLogicalDeviceCIMDataFile"
	
	'Private variable to hold the WMI namespace used
    Private Shared statMgmtScope As System.Management.ManagementScope = Nothing

	'Enumeration that describes the role that the data file plays with regard to its associated logical device.
	Public Enum PurposeValues
		''' <summary>
		''' Purpose stores an integer, and these names are the values that integer casts to; any
		''' other integer still casts, but to an unnamed enum value.
		''' </summary>
		Unknown = 0
		Other = 1
		Driver = 2
		Configuration_Software = 3
		Application_Software = 4
		Instrumentation = 5
		Firmware = 6
	End Enum


	''' <summary>
	''' With a null path the class check in the main constructor is skipped, so this yields an
	''' unbound ManagementObject that must receive a Path before it refers to any instance.
	''' </summary>
	Public Sub New()
        Me.New(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.ManagementPath), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub
	
    ''' <summary>
    ''' The path text built by ConstructPath always names this class, so the first, local test in
    ''' CheckIfProperClass accepts it without querying WMI.
    ''' </summary>
    Public Sub New(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), New System.Management.ManagementPath(CIMLogicalDeviceCIMDataFile.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Same as the keyed overload, but the scope is kept on the ManagementObject instead of being
    ''' left null.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath)
        Me.New(mgmtScope, New System.Management.ManagementPath(CIMLogicalDeviceCIMDataFile.ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' Delegates with a null scope, which the ManagementObject constructor receives as is;
    ''' StaticScope is not consulted by any constructor.
    ''' </summary>
    Public Sub New(ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, getOptions)
    End Sub

    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    Public Sub New(ByVal path As System.Management.ManagementPath)
        Me.New(CType(Nothing, System.Management.ManagementScope), path, CType(Nothing, System.Management.ObjectGetOptions))
    End Sub

    ''' <summary>
    ''' All scope, path and options overloads end here, and the class check runs before any object
    ''' is built, so a wrong class name never produces a half-built wrapper.
    ''' </summary>
    Public Sub New(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal getOptions As System.Management.ObjectGetOptions)
        MyBase.New()
        ' If path names a different class, CheckIfProperClass binds a temporary ManagementObject
        ' and reads its __CLASS and __DERIVATION, which means a WMI round trip and can throw if
        ' the instance does not exist.
        If (Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) <> True) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New System.Management.ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        ' curObj points at the same live object, so typed getters see values as the
        ' ManagementObject fetches them.
        curObj = PrivateLateBoundObject
    End Sub

    ''' <summary>
    ''' VB picks this overload over the ManagementBaseObject one whenever the argument is typed
    ''' ManagementObject, so objects from the enumerator, CopyTo and CreateInstance become live,
    ''' committable wrappers.
    ''' </summary>
    Public Sub New(ByVal theObject As System.Management.ManagementObject)
        MyBase.New()
        If (CheckIfProperClass(theObject) = True) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
            curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    ''' <summary>
    ''' An embedded object has no path of its own, so only curObj and the system properties are set
    ''' and the wrapper is flagged embedded.
    ''' </summary>
    Public Sub New(ByVal theObject As ManagementBaseObject)
        MyBase.New()
        If CheckIfProperClass(theObject) Then
            embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
            curObj = embeddedObj
            isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' Fixed text, independent of curObj and of the scope in use, so it reports root\CimV2
            ' even for a wrapper bound to another namespace.
            Return "root\CimV2"
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ManagementClassName() As String
        Get
            ' Falls back to the built-in class name until curObj exists; during construction
            ' curObj is still Nothing, so class checks compare against that constant.
            Dim strRet As String = CreatedClassName
            If (Nothing Is curObj) = False Then
                If (Nothing Is curObj.ClassPath) = False Then
                    ' For a subclass instance this returns the subclass name, e.g. a derived class
                    ' X yields "X", not the built-in name.
                    strRet = CType(curObj("__CLASS"), String)
                    If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                        strRet = CreatedClassName
                    End If
                End If
            End If
            Return strRet
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
        Get
            Return PrivateSystemProperties
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property LateBoundObject() As System.Management.ManagementBaseObject
        Get
            ' Returns the embedded object or the live ManagementObject, whichever curObj holds,
            ' giving raw access to properties with no typed getter.
            Return curObj
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Scope() As System.Management.ManagementScope
        Get
            ' Embedded objects carry no scope, so callers get Nothing instead of an exception.
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Scope
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementScope)
            If (isEmbedded = False) Then
                ' On an embedded wrapper the assignment is silently dropped.
                PrivateLateBoundObject.Scope = value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property AutoCommit() As Boolean
        Get
            Return AutoCommitProp
        End Get
        Set(ByVal Value As Boolean)
            ' Only stores the flag; none of the shown getters or methods read it.
            AutoCommitProp = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property Path() As System.Management.ManagementPath
        Get
            If (isEmbedded = False) Then
                Return PrivateLateBoundObject.Path
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As System.Management.ManagementPath)
            If (isEmbedded = False) Then
                ' The check runs with null scope and options, so a value naming another class is
                ' verified by binding it in the default scope before it is accepted.
                If CheckIfProperClass(Nothing, value, Nothing) <> True Then
                    Throw New System.ArgumentException("Class name does not match.")
                End If
                PrivateLateBoundObject.Path = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Shared Property StaticScope() As System.Management.ManagementScope
        Get
            ' One value shared by every instance and thread; GetInstances and CreateInstance read
            ' it whenever no scope is passed, so changing it redirects later enumeration and
            ' creation.
            Return statMgmtScope
        End Get
        Set(ByVal Value As System.Management.ManagementScope)
            statMgmtScope = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DescriptionAttribute("The Antecedent reference represents the properties of the logical device that is being used by the data file."), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Antecedent() As System.Management.ManagementPath
        Get
            ' WMI returns a reference property as an object-path string, so each read parses a new
            ' ManagementPath; an absent reference gives Nothing.
            If (curObj("Antecedent") Is Nothing) = False Then
                Return New ManagementPath(curObj("Antecedent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DescriptionAttribute("The Dependent reference represents the properties of the data file assigned to the logical device."), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Dependent() As System.Management.ManagementPath
        Get
            If (curObj("Dependent") Is Nothing) = False Then
                Return New ManagementPath(curObj("Dependent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsPurposeNull() As Boolean
        Get
            ' Lets callers and ShouldSerializePurpose tell a missing value apart from a real 0,
            ' since Purpose reads both as Unknown.
            If curObj("Purpose") Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), TypeConverter(GetType(WMIValueTypeConverter)), System.ComponentModel.DescriptionAttribute("The Purpose property indicates the role that the data file plays with regard to its associated logical device.")> _
    Public ReadOnly Property Purpose() As PurposeValues
        Get
            If curObj("Purpose") Is Nothing Then
                ' A null Purpose reads as 0, the Unknown member, which is why IsPurposeNull
                ' exists.
                Return CType(0, PurposeValues)
            Else
                ' Convert.ToInt32 accepts whatever integer width WMI delivers, e.g. a stored 2
                ' becomes Driver.
                Return CType(System.Convert.ToInt32(curObj("Purpose")), PurposeValues)
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.DescriptionAttribute("The PurposeDescription property provides a description that extends the value of the Purpose property of this class." & vbLf & "Example: Floppy Disk Driver")> _
    Public ReadOnly Property PurposeDescription() As String
        Get
            ' Gives Nothing when the property is absent, and also when selectedProperties in a
            ' query left it out.
            Return CType(curObj("PurposeDescription"), String)
        End Get
    End Property

    Private Function CheckIfProperClass(ByVal mgmtScope As System.Management.ManagementScope, ByVal path As System.Management.ManagementPath, ByVal OptionsParam As System.Management.ObjectGetOptions) As Boolean
        ' A case-insensitive match on the path's class name avoids any WMI call; only a mismatch,
        ' or a null path, falls through to binding a real object.
        If ((Not (path) Is Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' Reading properties in the single-object overload forces this new ManagementObject to
            ' fetch the instance, so an unknown path surfaces here as a WMI error.
            Return CheckIfProperClass(New System.Management.ManagementObject(mgmtScope, path, OptionsParam))
        End If
    End Function

    Private Function CheckIfProperClass(ByVal theObj As ManagementBaseObject) As Boolean
        ' __CLASS is compared first, ignoring case and culture, so
        ' "win32_cimlogicaldevicecimdatafile" also matches.
        If ((Not (theObj) Is Nothing) AndAlso (String.Compare(CType(theObj("__CLASS"), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
            Return True
        Else
            ' __DERIVATION lists the ancestor class names, so an instance of a subclass is
            ' accepted when any entry matches this class.
            Dim parents As Array = CType(theObj("__DERIVATION"), Array)
            If ((Not (parents) Is Nothing)) Then
                Dim i As Integer = 0
                For i = 0 To parents.Length - 1
                    If (String.Compare(CType(parents.GetValue(i), String), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
                        Return True
                    End If
                Next i
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' ComponentModel finds this private method by its ShouldSerialize-plus-property-name pattern,
    ''' and WMIValueTypeConverter then shows a null Purpose as blank instead of Unknown.
    ''' </summary>
    Private Function ShouldSerializePurpose() As Boolean
        If Not IsPurposeNull Then
            Return True
        End If
        Return False
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Sub CommitObject()
        ' Put writes the live object back to WMI, creating it or updating it; embedded wrappers
        ' have no live object, so nothing is written.
        If (isEmbedded = False) Then
            PrivateLateBoundObject.Put()
        End If
    End Sub

    ''' <summary>
    ''' Builds the object path from the two reference keys. Example: keys A and D give
    ''' root\CimV2:Win32_CIMLogicalDeviceCIMDataFile.Antecedent="A",Dependent="D", with backslashes
    ''' and quotes inside A and D escaped. Both keys must be non-null.
    ''' </summary>
    Private Shared Function ConstructPath(ByVal keyAntecedent As System.Management.ManagementPath, ByVal keyDependent As System.Management.ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_CIMLogicalDeviceCIMDataFile"
        ' Backslashes are doubled before quotes are escaped; e.g. a"b\c becomes a"b\\c and then
        ' a\"b\\c, while the reverse order would double the backslash just added before the quote.
        strPath = String.Concat(strPath, String.Concat(".Antecedent=""", keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
        strPath = String.Concat(strPath, String.Concat(",Dependent=""", keyDependent.ToString().Replace("\", "\\").Replace("""", "\"""), """"))
        Return strPath
    End Function

    Public Shared Function GetInstances() As CIMLogicalDeviceCIMDataFileCollection
        ' Passing null scope and options sends the call to the enumeration overload, where both
        ' defaults are filled in.
        Return CIMLogicalDeviceCIMDataFile.GetInstances(CType(Nothing, System.Management.ManagementScope), CType(Nothing, System.Management.EnumerationOptions))
    End Function

    Public Shared Function GetInstances(ByVal condition As String) As CIMLogicalDeviceCIMDataFileCollection
        ' Scope and selected properties are left null, so the query overload applies the
        ' shared-scope fallback and selects every property.
        Return CIMLogicalDeviceCIMDataFile.GetInstances(Nothing, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal selectedProperties As String()) As CIMLogicalDeviceCIMDataFileCollection
        Return CIMLogicalDeviceCIMDataFile.GetInstances(Nothing, Nothing, selectedProperties)
    End Function

    Public Shared Function GetInstances(ByVal condition As String, ByVal selectedProperties As String()) As CIMLogicalDeviceCIMDataFileCollection
        Return CIMLogicalDeviceCIMDataFile.GetInstances(Nothing, condition, selectedProperties)
    End Function

    ''' <summary>
    ''' Lists every instance of the class through ManagementClass.GetInstances, with no query text
    ''' involved.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal enumOptions As System.Management.EnumerationOptions) As CIMLogicalDeviceCIMDataFileCollection
        ' Scope priority is the caller's scope, then StaticScope, then a new default-machine scope
        ' set to root\CimV2.
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim path As New System.Management.ManagementPath()
        path.ClassName = CreatedClassName
        ' The class path carries its own namespace, so root\CimV2 is named even when a caller's
        ' scope points elsewhere.
        path.NamespacePath = CreatedWmiNamespace
        Dim clsObject As New System.Management.ManagementClass(mgmtScope, path, Nothing)
        ' Caller-supplied options are used untouched; only the default adds EnsureLocatable.
        If enumOptions Is Nothing Then
            enumOptions = New System.Management.EnumerationOptions()
            ' EnsureLocatable makes WMI fill in __PATH, __RELPATH and __SERVER on each returned
            ' object, so the wrappers can later be saved or deleted by path.
            enumOptions.EnsureLocatable = True
        End If
        ' The result is handed over without being read, so no object is wrapped until the
        ' collection is enumerated or copied.
        Return New CIMLogicalDeviceCIMDataFileCollection(clsObject.GetInstances(enumOptions))
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String) As CIMLogicalDeviceCIMDataFileCollection
        ' Routes to the query overload with every property selected.
        Return CIMLogicalDeviceCIMDataFile.GetInstances(mgmtScope, condition, Nothing)
    End Function

    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal selectedProperties As String()) As CIMLogicalDeviceCIMDataFileCollection
        ' Routes to the query overload with no condition, so every instance is returned.
        Return CIMLogicalDeviceCIMDataFile.GetInstances(mgmtScope, Nothing, selectedProperties)
    End Function

    ''' <summary>
    ''' Builds a WQL SELECT from the class name, the condition as the WHERE text and the property
    ''' list; e.g. condition "Purpose = 2" returns only driver files, and null arguments mean no
    ''' filter and all properties.
    ''' </summary>
    Public Shared Function GetInstances(ByVal mgmtScope As System.Management.ManagementScope, ByVal condition As String, ByVal selectedProperties As String()) As CIMLogicalDeviceCIMDataFileCollection
        If (mgmtScope Is Nothing) Then
            If (statMgmtScope Is Nothing) Then
                mgmtScope = New ManagementScope()
                mgmtScope.Path.NamespacePath = CreatedWmiNamespace
            Else
                mgmtScope = statMgmtScope
            End If
        End If
        Dim ObjectSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New System.Management.SelectQuery(CIMLogicalDeviceCIMDataFile.CreatedClassName, condition, selectedProperties))
        ' Unlike the enumeration overload, this always installs fresh options with
        ' EnsureLocatable, since it accepts no options from the caller.
        Dim enumOptions As System.Management.EnumerationOptions = New System.Management.EnumerationOptions
        enumOptions.EnsureLocatable = True
        ObjectSearcher.Options = enumOptions
        ' Get runs the query, and the collection wraps each result only when it is read.
        Return New CIMLogicalDeviceCIMDataFileCollection(ObjectSearcher.Get)
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Shared Function CreateInstance() As CIMLogicalDeviceCIMDataFile
        ' Takes no scope argument, so the target is StaticScope if set, otherwise the local
        ' root\CimV2.
        Dim mgmtScope As System.Management.ManagementScope = Nothing
        If (statMgmtScope Is Nothing) Then
            mgmtScope = New System.Management.ManagementScope
            mgmtScope.Path.NamespacePath = CIMLogicalDeviceCIMDataFile.CreatedWmiNamespace
        Else
            mgmtScope = statMgmtScope
        End If
        ' Only the class name is given; the namespace comes from the scope chosen above.
        Dim mgmtPath As New System.Management.ManagementPath(CIMLogicalDeviceCIMDataFile.CreatedClassName)
        Dim tmpMgmtClass As New System.Management.ManagementClass(mgmtScope, mgmtPath, Nothing)
        ' ManagementClass.CreateInstance returns a ManagementObject, so the live-object
        ' constructor is chosen; the new instance exists only locally until CommitObject calls
        ' Put.
        Return New CIMLogicalDeviceCIMDataFile(tmpMgmtClass.CreateInstance)
    End Function

    <System.ComponentModel.Browsable(True)> _
    Public Sub Delete()
        ' Deletion acts on the instance addressed by the live object's path.
        PrivateLateBoundObject.Delete()
    End Sub


    ''' <summary>
    ''' Exposes the raw ManagementObjectCollection through ICollection without copying it, wrapping
    ''' items only when the enumerator or CopyTo reads them.
    ''' </summary>
    Public Class CIMLogicalDeviceCIMDataFileCollection
        Implements ICollection

        Private ObjectCollection As ManagementObjectCollection

        Public Sub New(ByVal objCollection As ManagementObjectCollection)
            ObjectCollection = objCollection
        End Sub

        Public ReadOnly Property Count() As Integer Implements ICollection.Count
            Get
                ' Count comes straight from the wrapped collection.
                Return (ObjectCollection.Count)
            End Get
        End Property

        Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
            Get
                ' Forwards the inner collection's value, while SyncRoot below returns this
                ' wrapper.
                Return (ObjectCollection.IsSynchronized)
            End Get
        End Property

        Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
            Get
                ' Callers that lock on SyncRoot lock this wrapper rather than the inner
                ' collection.
                Return (Me)
            End Get
        End Property

        ''' <summary>
        ''' Copies the raw ManagementObjects, then replaces each copied slot, from index on, with a
        ''' wrapper, so the array ends up holding CIMLogicalDeviceCIMDataFile objects.
        ''' </summary>
        Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements ICollection.CopyTo
            ObjectCollection.CopyTo(array, index)
            Dim i As Integer = index
            ' Only the slots just filled are rewrapped; e.g. index 2 with 3 items converts slots
            ' 2, 3 and 4 and leaves earlier slots untouched.
            Do While (i < (index + ObjectCollection.Count))
                ' Each slot holds a ManagementObject at this point, so the live-object constructor
                ' runs, and its class check can throw if WMI returned a different class.
                array.SetValue(New CIMLogicalDeviceCIMDataFile(CType(array.GetValue(i), ManagementObject)), i)
                i = (i + 1)
            Loop
        End Sub

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements ICollection.GetEnumerator
            ' The inner enumerator is passed through untouched, and wrapping is left to Current.
            Return New CIMLogicalDeviceCIMDataFileEnumerator(ObjectCollection.GetEnumerator)
        End Function

        ''' <summary>
        ''' Adapts a ManagementObjectEnumerator so that For Each yields typed wrappers.
        ''' </summary>
        Public Class CIMLogicalDeviceCIMDataFileEnumerator
            Implements IEnumerator

            Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

            Public Sub New(ByVal objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
                ObjectEnumerator = objEnum
            End Sub

            Public ReadOnly Property Current() As Object Implements IEnumerator.Current
                Get
                    ' Every read of Current builds a new wrapper, so two reads of the same item
                    ' give distinct objects around one ManagementObject.
                    Return New CIMLogicalDeviceCIMDataFile(CType(ObjectEnumerator.Current, ManagementObject))
                End Get
            End Property

            Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
                ' Movement and reset state live in the inner enumerator, and this class keeps none
                ' of its own.
                Return ObjectEnumerator.MoveNext
            End Function

            Public Sub Reset() Implements IEnumerator.Reset
                ObjectEnumerator.Reset()
            End Sub


        End Class
    End Class


    ''' <summary>
    ''' Forwards every conversion to the default converter for the property's type, changing only
    ''' ConvertTo so that unset values display blank.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter

        Private baseConverter As TypeConverter

        Public Sub New(ByVal baseType As System.Type)
            ' ComponentModel hands the property's type to this constructor, so for Purpose the
            ' converter is the standard converter for PurposeValues.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return (baseConverter.CanConvertFrom(context, srcType))
        End Function

        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return (baseConverter.CanConvertTo(context, destinationType))
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return (baseConverter.ConvertFrom(context, culture, value))
        End Function

        Public Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
            Return (baseConverter.CreateInstance(context, dictionary))
        End Function

        Public Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return (baseConverter.GetCreateInstanceSupported(context))
        End Function

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
            Return (baseConverter.GetProperties(context, value, attributeVar))
        End Function

        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return (baseConverter.GetPropertiesSupported(context))
        End Function

        Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
            Return (baseConverter.GetStandardValues(context))
        End Function

        Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return (baseConverter.GetStandardValuesExclusive(context))
        End Function

        Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
            Return (baseConverter.GetStandardValuesSupported(context))
        End Function

        Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
            ' When ShouldSerializeValue is false, e.g. Purpose is null, an empty string is
            ' returned whatever the destination type, so a grid shows a blank cell instead of
            ' Unknown.
            If (Not (context) Is Nothing) AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
                Return ""
            End If
            ' With no context, or with a value that should serialize, the default converter
            ' renders the value, e.g. 2 as Driver.
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function
    End Class


    ''' <summary>
    ''' Reads WMI system properties, the names that begin with two underscores, straight from the
    ''' object given at construction on each access, with no caching; the ExpandableObjectConverter
    ''' lets a grid open it as a nested node.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> Public Class ManagementSystemProperties

		''' <summary>
		''' For embedded wrappers this holds the embedded object; otherwise it holds the live
		''' ManagementObject.
		''' </summary>
		Private PrivateLateBoundObject As ManagementBaseObject
		
		Public Sub New(ByVal ManagedObject As ManagementBaseObject)
            MyBase.New()
            PrivateLateBoundObject = ManagedObject
        End Sub
		
		<System.ComponentModel.Browsable(True)> ReadOnly Property GENUS() As Integer
            Get
                ' CType turns a missing value into 0 instead of Nothing, so a 0 here cannot be
                ' told apart from an absent property.
                Return CType(PrivateLateBoundObject("__GENUS"), Integer)
            End Get
        End Property
		
		<System.ComponentModel.Browsable(True)> ReadOnly Property [CLASS]() As String
            Get
                ' Gives the object's own class name, which for a subclass differs from the class
                ' this wrapper was built for.
                Return CType(PrivateLateBoundObject("__CLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property SUPERCLASS() As String
            Get
                Return CType(PrivateLateBoundObject("__SUPERCLASS"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property DYNASTY() As String
            Get
                Return CType(PrivateLateBoundObject("__DYNASTY"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property RELPATH() As String
            Get
                ' The relative path is the class name plus key values, without server or
                ' namespace.
                Return CType(PrivateLateBoundObject("__RELPATH"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property PROPERTY_COUNT() As Integer
            Get
                ' Counts the non-system properties the object carries, as reported by WMI.
                Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"), Integer)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property DERIVATION() As String()
            Get
                ' The ancestor list that CheckIfProperClass searches, read here as a string array.
                Return CType(PrivateLateBoundObject("__DERIVATION"), String())
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property [SERVER]() As String
            Get
                ' Gives the machine name, one of the values EnsureLocatable makes WMI fill in on
                ' enumerated objects.
                Return CType(PrivateLateBoundObject("__SERVER"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property [NAMESPACE]() As String
            Get
                Return CType(PrivateLateBoundObject("__NAMESPACE"), String)
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> ReadOnly Property [PATH]() As String
            Get
                ' The full path, including server and namespace, that identifies the instance to
                ' WMI.
                Return CType(PrivateLateBoundObject("__PATH"), String)
            End Get
        End Property
    End Class

End Class
