' Wraps the converter the component model registers for a given type and forwards every call to it
' unchanged, except ConvertTo. ConvertTo first asks the property descriptor in the supplied
' context whether the instance's current value should be serialized, and returns an empty string
' when it should not. Every override shares the one base converter fixed at construction, so the
' wrapper holds no other state and needs no call order.
Imports System
Imports System.ComponentModel
Imports System.Globalization

Partial Public Class UserDesktop
	Inherits System.ComponentModel.Component

''' <summary>
''' Forwards every operation to the converter registered for baseType and changes only ConvertTo.
''' </summary>
Public Class WMIValueTypeConverter
	Inherits TypeConverter

#Region "Private Members"
	''' <summary>
	''' Assigned only by the constructor and read by every override below.
	''' </summary>
	Private baseConverter As TypeConverter
#End Region
	
#Region "Constructors"	
	Public Sub New(ByVal baseType as Type)
		' Looked up once here, so a converter registered for baseType later is not picked up.
		Me.baseConverter = TypeDescriptor.GetConverter(baseType)
	End Sub	
#End Region

#Region "Methods"	
	''' <summary>
	''' CanConvertFrom, CanConvertTo and ConvertFrom pass their arguments straight through, so this
	''' converter accepts exactly the source and destination types the base converter accepts.
	''' </summary>
	Public Overloads Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As Type) As Boolean
		Return baseConverter.CanConvertFrom(context, srcType)
	End Function

	Public Overloads Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
		Return baseConverter.CanConvertTo(context, destinationType)
	End Function

	Public Overloads Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
		Return baseConverter.ConvertFrom(context, culture, value)
	End Function

	''' <summary>
	''' Instance creation and property listing also defer to the base converter, so a value shown as
	''' expandable behaves as it would for baseType itself.
	''' </summary>
	Public Overloads Overrides Function CreateInstance(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal dictionary As System.Collections.IDictionary) As Object
		Return baseConverter.CreateInstance(context, dictionary)
	End Function

	Public Overloads Overrides Function GetCreateInstanceSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return baseConverter.GetCreateInstanceSupported(context)
	End Function

	Public Overloads Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributeVar() As Attribute) As PropertyDescriptorCollection
		Return baseConverter.GetProperties(context, value, attributeVar)
	End Function

	Public Overloads Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return baseConverter.GetPropertiesSupported(context)
	End Function

	''' <summary>
	''' The standard values list comes unchanged from the base converter; for an Enum baseType, for
	''' example, that is the list of the enum's members.
	''' </summary>
	Public Overloads Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
		Return baseConverter.GetStandardValues(context)
	End Function

	Public Overloads Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return baseConverter.GetStandardValuesExclusive(context)
	End Function

	Public Overloads Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
		Return baseConverter.GetStandardValuesSupported(context)
	End Function


	Public Overloads Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As CultureInfo, value As [Object], destinationType As Type) As Object
		' When the property reports that its value should not be serialized, an empty string is
		' returned instead of a conversion. Without a context, the base converter always handles
		' the value.
		If Not (context Is Nothing) AndAlso Not context.PropertyDescriptor.ShouldSerializeValue(context.Instance) Then
			' This empty string is returned whatever destinationType was requested, so a caller
			' asking for a non-string type still receives a String here.
			Return ""
		End If

		' Reached when context is Nothing, or when ShouldSerializeValue returns True for
		' context.Instance.
		Return baseConverter.ConvertTo(context, culture, value, destinationType)
	End Function
#End Region

End Class
End Class
