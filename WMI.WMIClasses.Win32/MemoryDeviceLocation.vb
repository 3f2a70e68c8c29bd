Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Globalization


''' <summary>
''' Wraps one Win32_MemoryDeviceLocation association instance. Its key is the pair of references
''' Antecedent and Dependent.
''' </summary>
Public Class MemoryDeviceLocation
    Inherits System.ComponentModel.Component
    
 '''Private property to hold the WMI namespace in which the class resides.
    Private Shared CreatedWmiNamespace As String = "root\CimV2"
    
 '''Private property to hold the name of WMI class which created this class.
    Private Shared CreatedClassName As String = "Win32_MemoryDeviceLocation"
    
 '''Private property to hold the wmi object which represents the WMI object
    '''Represent Pure WMI Object
    Private PrivateLateBoundObject As System.Management.ManagementObject
    
 '''Private variable to hold the value of the AutoCommit property.
    Private AutoCommitProp As Boolean = True
    
 '''Private variable to hold the embedded property representing the instance.
Private embeddedObj As System.Management.ManagementBaseObject

'''The current WMI object used
Private curObj As System.Management.ManagementBaseObject


'''Flag to indicate if the instance is an embedded object.
Private isEmbedded As Boolean = False
 
 ' System Properties
    
 Private PrivateSystemProperties As ManagementSystemProperties
    

 '''Static property to hold the scope information that the class uses to connect to the WMI object.
    Private Shared statMgmtScope As ManagementScope = Nothing
 
 '''The default constructor. It initializes the object that represents the
 '''WMI object.
    Public Sub New()
        ' The path is Nothing, so no class check runs and the object stays unbound until Path
        ' or Scope is set.
        Me.New(CType(Nothing, ManagementScope), CType(Nothing, ManagementPath), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        ' The two references together form the instance key, see ConstructPath.
        Me.New(CType(Nothing, ManagementScope), New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal keyAntecedent As ManagementPath, ByVal keyDependent As ManagementPath)
        Me.New(mgmtScope, New ManagementPath(ConstructPath(keyAntecedent, keyDependent)), CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        Me.New(CType(Nothing, ManagementScope), path, getOptions)
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath)
        Me.New(mgmtScope, path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal path As ManagementPath)
        Me.New(CType(Nothing, ManagementScope), path, CType(Nothing, ObjectGetOptions))
    End Sub
    
    '''This constructor lets you create any static instance of this class.
    Public Sub New(ByVal mgmtScope As ManagementScope, ByVal path As ManagementPath, ByVal getOptions As ObjectGetOptions)
        MyBase.New()
        ' Class names compare case-insensitively with the invariant culture. A Nothing path
        ' skips the check and leaves the object unbound until Path is set. The check runs
        ' before binding, so a wrong class throws ArgumentException and nothing is kept.
        If ((Not (path) Is Nothing) AndAlso (CheckIfProperClass(mgmtScope, path, getOptions) = False)) Then
            Throw New System.ArgumentException("Class name does not match.")
        End If
        PrivateLateBoundObject = New ManagementObject(mgmtScope, path, getOptions)
        PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
        curObj = PrivateLateBoundObject
    End Sub
    
    '''This constructor is used to build an object from an existing object.
    Public Sub New(ByVal theObject As ManagementObject)
        MyBase.new()
        If (CheckIfProperClass(theObject)) Then
            PrivateLateBoundObject = theObject
            PrivateSystemProperties = New ManagementSystemProperties(PrivateLateBoundObject)
curObj = PrivateLateBoundObject
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
'''This constructor is used to build an object from an existing object.
    Public Sub New(ByVal theObject As ManagementBaseObject)
        ' Embedded objects have no bound ManagementObject. Scope and Path return Nothing,
        ' their setters are ignored, and CommitObject does nothing.
        MyBase.New()
        If (CheckIfProperClass(theObject)) Then
embeddedObj = theObject
            PrivateSystemProperties = New ManagementSystemProperties(theObject)
curObj = embeddedObj
isEmbedded = True
        Else
            Throw New System.ArgumentException("Class name does not match.")
        End If
    End Sub
    
'''This property returns the namespace of the WMI class.
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property OriginatingNamespace() As String
        Get
            ' This is fixed text and is not read from the object.
            Return "root\CimV2"
        End Get
    End Property
    
'''This property returns the class name of the WMI class.
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property ManagementClassName() As String
        Get
' During construction curObj is still Nothing, so class checks compare against the
' fixed class name. Once bound, the object's own __CLASS is used, so the Path
' setter rejects paths to any other class.
Dim strRet = CreatedClassName
If Not curObj Is Nothing Then
	If Not curObj.ClassPath Is Nothing Then
		strRet = CStr(curObj("__CLASS"))
		If (strRet Is Nothing) OrElse (strRet = String.Empty) Then
                     strRet = CreatedClassName
		End If
	End If
End If
            Return strRet
        End Get
    End Property
    
 '''The system properties class for this WMI class.
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property SystemProperties() As ManagementSystemProperties
  Get
      Return PrivateSystemProperties
  End Get
 End Property

 '''This property returns the underlying wmi object.
 <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
 Public ReadOnly Property LateBoundObject() As ManagementBaseObject
  Get
Return curObj
  End Get
 End Property

<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
 Public Property Scope() As ManagementScope
  Get
   ' Embedded objects have no scope of their own.
   If (isEmbedded = False) Then
    Return PrivateLateBoundObject.Scope
Else
	Return Nothing
End If
  End Get
  Set
If (isEmbedded = False) Then
    PrivateLateBoundObject.Scope = value
End If
  End Set
 End Property
 
'''This property controls whether updates made to the WMI object are immediately reflected in the actual WMI object. By default this is set to True
'''To change values on the actual object without setting the values immediately, set this property to False
'''Use the CommitObject() method to save values to the actual WMI object.		
 <Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _ 
 Public Property AutoCommit() As Boolean
  Get
Return AutoCommitProp 
  End Get
  Set
AutoCommitProp = value 
    End Set
 End Property
 
'''This property returns the path to the WMI object. 
 <Browsable(true)>  _
 Public Property Path() As ManagementPath
  Get 
If (isEmbedded = False) Then
       Return  PrivateLateBoundObject.Path
   Else 
	Return Nothing
   End If
   
  End Get
  Set
If (isEmbedded = False) Then
	' The new path is validated before it replaces the current one. An embedded
	' instance ignores the assignment.
	If Not CheckIfProperClass(Nothing, value,Nothing) then
		throw new System.ArgumentException("Class name does not match.")
	End If
             PrivateLateBoundObject.Path = value
         End If
     End Set
End Property
    
 '''Static property to hold the scope information that the class uses to connect to the WMI object.
    <Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public Shared Property StaticScope() As ManagementScope
        Get
            ' Shared by every instance and thread. It is read only by GetInstances and
            ' CreateInstance when no scope is given. The constructors never consult it.
            Return statMgmtScope
        End Get
        Set
            statMgmtScope = value
        End Set
    End Property
    
 '''The Antecedent reference represents the physical memory containing the memory device.
    <Browsable(true), System.ComponentModel.Description("The Antecedent reference represents the physical memory containing the memory device."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Antecedent() As ManagementPath
        Get
            ' A new ManagementPath is built from the stored reference text on each read. A
            ' Nothing reference gives Nothing.
            If ((Not (curObj("Antecedent")) Is Nothing)) Then
                Return New ManagementPath(curObj("Antecedent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
 '''The Dependent reference represents the memory device existing in the physical memory.
    <Browsable(true), System.ComponentModel.Description("The Dependent reference represents the memory device existing in the physical memory."), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>  _
    Public ReadOnly Property Dependent() As ManagementPath
        Get
            ' Same rule as Antecedent: a new path on each read, Nothing when unset.
            If ((Not (curObj("Dependent")) Is Nothing)) Then
                Return New ManagementPath(curObj("Dependent").ToString())
            Else
                Return Nothing
            End If
        End Get
    End Property
    
Private Function CheckIfProperClass(mgmtScope As ManagementScope, path As ManagementPath, OptionsParam As ObjectGetOptions) As Boolean
if ((path IsNot Nothing) AndAlso (String.Compare(path.ClassName, Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) then
return TRUE
Else
' If the path's own class name does not match, an object is bound at the path so
' its __CLASS and __DERIVATION can be compared instead.
return CheckIfProperClass(New ManagementObject(mgmtScope, path, OptionsParam))
End if
End Function

Private Function CheckIfProperClass(theObj As ManagementBaseObject) As Boolean
If ((theObj IsNot Nothing) AndAlso (String.Compare(CStr(theObj("__CLASS")), Me.ManagementClassName, true, System.Globalization.CultureInfo.InvariantCulture) = 0)) Then
Return TRUE
Else
' __DERIVATION lists the ancestor class names, so a match here accepts an instance
' of a class derived from this one.
Dim mgmtAncestors As System.Array = CType(theObj("__DERIVATION"), System.Array)
If (mgmtAncestors IsNot Nothing) Then
	Dim ancestorIndex As Integer = 0
	For ancestorIndex =0 To mgmtAncestors.Length -1
		If (String.Compare(CStr(mgmtAncestors.GetValue(ancestorIndex)), Me.ManagementClassName, True, System.Globalization.CultureInfo.InvariantCulture) = 0) Then
			Return True
		End If
	Next
End If
Return false
End If
End Function

'''This method will save any changes that are made to the embedded object that represent the WMI object. 
<Browsable(true)>  _ 
Public Sub CommitObject()
If (isEmbedded = False) then
' Writes the current property values back to WMI. Embedded objects are never
' written.
PrivateLateBoundObject.Put
End If
End Sub

''' <summary>
''' Both keys must be non-Nothing, since ToString is called on each. With keys A and B the
''' result is "root\CimV2:Win32_MemoryDeviceLocation.Antecedent=" &amp; A &amp;
''' ",Dependent=" &amp; B, with each key's text quoted and its backslashes and quotes escaped.
''' </summary>
Private Shared Function ConstructPath(keyAntecedent As ManagementPath, keyDependent As ManagementPath) As String
        Dim strPath As String = "root\CimV2:Win32_MemoryDeviceLocation"
strPath = string.Concat( strPath, ".")
strPath = string.Concat(strPath, "Antecedent=""" + keyAntecedent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
strPath = string.Concat(strPath, ",")
strPath = string.Concat(strPath, "Dependent=""" + keyDependent.ToString().Replace("\", "\\").Replace("""", "\""") + """")
        Return strPath
    End Function

    '''This method returns the collection of all instances of the WMI class.
    Public Shared Function GetInstances() As MemoryDeviceLocationCollection
        Return GetInstances(CType(Nothing, ManagementScope), CType(Nothing, EnumerationOptions))
    End Function
    
Public Shared Function GetInstances(condition As String) As MemoryDeviceLocationCollection
Return GetInstances(Nothing, condition, Nothing)
End Function

Public Shared Function GetInstances(selectedProperties() As String) As MemoryDeviceLocationCollection
Return GetInstances(Nothing, Nothing, selectedProperties)
End Function

Public Shared Function GetInstances(condition As String, selectedProperties() As String) As MemoryDeviceLocationCollection
Return GetInstances(Nothing, condition, selectedProperties)
End Function

''' <summary>
''' The scope is chosen in order: the argument, then StaticScope, then a new default scope
''' on root\CimV2. A caller's enumOptions is used unchanged.
''' </summary>
Public Shared Function GetInstances(mgmtScope As ManagementScope, enumOptions As EnumerationOptions) As MemoryDeviceLocationCollection
If (mgmtScope Is Nothing) Then
	If (statMgmtScope Is Nothing) Then
            mgmtScope = new ManagementScope()
            mgmtScope.Path.NamespacePath = CreatedWmiNamespace
             Else
                 mgmtScope = statMgmtScope
          End If
End If
Dim PathObj as ManagementPath = New ManagementPath()
PathObj.ClassName = "Win32_MemoryDeviceLocation"
PathObj.NamespacePath = CreatedWmiNamespace
Dim classObj as ManagementClass = New ManagementClass(mgmtScope,PathObj, Nothing)
If enumOptions Is Nothing Then
	enumOptions = New EnumerationOptions()
	' EnsureLocatable makes each returned object carry a path, so the wrappers can
	' later Put or Delete themselves.
	enumOptions.EnsureLocatable = true
End If
' The returned collection wraps each object lazily during enumeration.
return New MemoryDeviceLocationCollection(classObj.GetInstances(enumOptions))
End Function

Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String) As MemoryDeviceLocationCollection
Return GetInstances(mgmtScope, condition, Nothing)
End Function

Public Shared Function GetInstances(mgmtScope As ManagementScope, selectedProperties() As String) As MemoryDeviceLocationCollection
Return GetInstances(mgmtScope, Nothing, selectedProperties)
End Function        

'''This method returns the collection of WMI object instances.
Public Shared Function GetInstances(mgmtScope As ManagementScope, condition As String, selectedProperties() As String) As MemoryDeviceLocationCollection
     
If (mgmtScope Is Nothing) Then
       If (statMgmtScope Is Nothing) Then
               mgmtScope = New ManagementScope()
               mgmtScope.Path.NamespacePath = "root\CimV2"
                Else
                    mgmtScope = statMgmtScope
             End If
End If
' A Nothing condition or Nothing selectedProperties leaves the query without a WHERE
' clause or property list. Every instance or every property is then returned.
Dim objMgr As ManagementObjectSearcher = New ManagementObjectSearcher(mgmtScope, New SelectQuery("Win32_MemoryDeviceLocation", condition, selectedProperties))
     
' This overload has no options parameter, so locatable objects are always requested.
Dim enuOptions As EnumerationOptions = New EnumerationOptions()
enuOptions.EnsureLocatable = true
objMgr.Options = enuOptions
Return New MemoryDeviceLocationCollection(objMgr.Get)
End Function

'''Creates a new instance of the WMI class
<Browsable(true)>  _
Public Shared Function CreateInstance() As MemoryDeviceLocation
     
Dim mgmtScope As ManagementScope = Nothing
     
' No scope can be passed here. Only StaticScope or the default root\CimV2 scope is
' used.
If (statMgmtScope Is Nothing) Then
mgmtScope = New ManagementScope()
mgmtScope.Path.NamespacePath = CreatedWmiNamespace
Else
mgmtScope = statMgmtScope
End If
Dim mgmtPath As ManagementPath = New ManagementPath(CreatedClassName)
Dim tmpMgmtClass As ManagementClass = New ManagementClass(mgmtScope, mgmtPath, Nothing)
' CreateInstance returns a ManagementObject, so the non-embedded constructor runs and
' CommitObject can Put the new instance. Nothing reaches WMI before that call.
Return New MemoryDeviceLocation(tmpMgmtClass.CreateInstance())
End Function

'''Deletes the WMI object
<Browsable(true)>  _
Public Sub Delete()
' Removes the WMI instance itself, not just this wrapper.
PrivateLateBoundObject.Delete
End Sub


'''The collection of WMI object instances. 
Public Class MemoryDeviceLocationCollection 
Implements System.Collections.ICollection
Private ObjectCollection As ManagementObjectCollection

Public Sub New(objCollection As ManagementObjectCollection)
ObjectCollection = objCollection
End Sub

'''Property to provide the number of instances in this collection
Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
Get
	Return ObjectCollection.Count
End Get
End Property

'''Property to indicate that this collection is synchronized.
Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
Get
	Return ObjectCollection.IsSynchronized
End Get
End Property

'''Property to provide a handle to this collection when collection is synchronized.
Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
Get
	' Returns the wrapper itself rather than the inner collection's root.
	Return Me
End Get
End Property

'''This method copies this collection to an array.
Public Sub CopyTo(array As System.Array, index As Integer) Implements System.Collections.ICollection.CopyTo
' After the raw copy, each slot is replaced in place by a wrapper. The target
' array must therefore accept MemoryDeviceLocation elements, for example Object().
ObjectCollection.CopyTo(array, index)
Dim intCounter As Integer = index
Do While (intCounter < (index + ObjectCollection.Count))
			array.SetValue(New MemoryDeviceLocation(CType(array.GetValue(intCounter), ManagementObject)), intCounter)
	intCounter = (intCounter + 1)
Loop
End Sub

'''This method gets and returns the enumerator
Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
Return New MemoryDeviceLocationEnumerator(ObjectCollection.GetEnumerator())
End Function

'''Enumerator class
Public Class MemoryDeviceLocationEnumerator 
Implements System.Collections.IEnumerator
        
Private ObjectEnumerator As ManagementObjectCollection.ManagementObjectEnumerator

Public Sub New(objEnum As ManagementObjectCollection.ManagementObjectEnumerator)
	ObjectEnumerator = objEnum
End Sub

'''This property returns the current object in the collection
Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
	Get
                
			' A new wrapper is built on every read of Current, and it repeats the
			' class check. Two reads of the same position give distinct objects.
			Return New MemoryDeviceLocation(CType(ObjectEnumerator.Current, ManagementObject))
                
	End Get
End Property

'''This method indicates that there are more objects to enumerate
Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
	Return ObjectEnumerator.MoveNext
End Function

'''This method resets the collection.
Public Sub Reset() Implements System.Collections.IEnumerator.Reset
	ObjectEnumerator.Reset()
End Sub

End Class

End Class

Public Class WMIValueTypeConverter
Inherits TypeConverter
    
Private baseConverter As System.ComponentModel.TypeConverter
Public Sub New(baseType As Type)
MyBase.New()
' The default converter for baseType does all the work except the ConvertTo
' override.
baseConverter = TypeDescriptor.GetConverter(baseType)
End Sub
    
        
Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, srcType As Type) As Boolean
Return baseConverter.CanConvertFrom(context, srcType)
End Function
    
Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
Return baseConverter.CanConvertTo(context, destinationType)
End Function
    
Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
Return baseConverter.ConvertFrom(context, culture, value)
End Function
    
Public  Overrides Function CreateInstance(context As ITypeDescriptorContext, dictionary As System.Collections.IDictionary) As Object
Return baseConverter.CreateInstance(context, dictionary)
End Function
    
Public  Overrides Function GetCreateInstanceSupported(context As ITypeDescriptorContext) As Boolean
Return baseConverter.GetCreateInstanceSupported(context)
End Function
    
Public  Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributeVar As Attribute()) As PropertyDescriptorCollection
Return baseConverter.GetProperties(context, value, attributeVar)
End Function

Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
Return baseConverter.GetPropertiesSupported(context)
End Function

Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
Return baseConverter.GetStandardValues(context)
End Function

Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
Return baseConverter.GetStandardValuesExclusive(context)
End Function

Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
Return baseConverter.GetStandardValuesSupported(context)
End Function

''' <summary>
''' When a property grid reports that the value should not be serialized, an empty
''' string is shown instead of the converted value. Every other member delegates to the
''' default converter of baseType.
''' </summary>
Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
If (Not (context) Is Nothing) Then
	If (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False) Then
		Return ""
	End If
End If
Return baseConverter.ConvertTo(context, culture, value , destinationType)
End Function
End Class

''' <summary>
''' ExpandableObjectConverter lets a property grid show these system properties as nested
''' rows.
''' </summary>
<TypeConverter(GetType(ExpandableObjectConverter))>  _
Public Class ManagementSystemProperties

Private PrivateLateBoundObject As ManagementBaseObject

Public Sub New(ManagedObject As ManagementBaseObject)
MyBase.New()
PrivateLateBoundObject = ManagedObject
End Sub

<Browsable(true)> _ 
Public ReadOnly Property GENUS() As Integer
      Get
	' CType of a Nothing value to Integer yields 0.
	Return CType(PrivateLateBoundObject("__GENUS"),Integer)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property [CLASS]() As String
      Get
	Return CType(PrivateLateBoundObject("__CLASS"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property SUPERCLASS() As String
      Get
	Return CType(PrivateLateBoundObject("__SUPERCLASS"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property DYNASTY() As String
      Get
	Return CType(PrivateLateBoundObject("__DYNASTY"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property RELPATH() As String
      Get
	Return CType(PrivateLateBoundObject("__RELPATH"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property PROPERTY_COUNT() As Integer
      Get
	Return CType(PrivateLateBoundObject("__PROPERTY_COUNT"),Integer)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property DERIVATION() As String()
      Get
	Return CType(PrivateLateBoundObject("__DERIVATION"),String())
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property SERVER() As String
      Get
	Return CType(PrivateLateBoundObject("__SERVER"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property [NAMESPACE]() As String
      Get
	Return CType(PrivateLateBoundObject("__NAMESPACE"),String)
End Get
  End Property
  
<Browsable(true)> _ 
Public ReadOnly Property PATH() As String
      Get
	Return CType(PrivateLateBoundObject("__PATH"),String)
End Get
  End Property
  
End Class

End Class
