' Nested in IP4RouteTable, this type converter wraps the converter of a property's declared type.
' The constructor looks up that converter once, and every override reads the field it fills. Most
' members forward their arguments unchanged. ConvertTo first asks the property descriptor in the
' context whether the value should be serialized.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Management
Imports System.Collections
Imports System.ComponentModel.Design
Imports System.Globalization

Partial Public Class IP4RouteTable
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' Passes every call to the converter of the property's own type. Only ConvertTo adds a rule of
    ''' its own.
    ''' </summary>
    Public Class WMIValueTypeConverter
        Inherits TypeConverter
        ''' <summary>
        ''' The component model passes the property's type to this constructor when it creates the
        ''' converter named in TypeConverterAttribute.
        ''' </summary>
        Public Sub New(ByVal baseType As System.Type)
            MyBase.New()
            ' The field has to be set here because no override checks it for Nothing before using
            ' it.
            baseConverter = TypeDescriptor.GetConverter(baseType)
        End Sub

        ''' <summary>
        ''' This field is written only in the constructor, so every call on one instance reaches the
        ''' same wrapped converter.
        ''' </summary>
        Private baseConverter As TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal srcType As System.Type) As Boolean
            Return baseConverter.CanConvertFrom(context, srcType)
        End Function

        ''' <summary>
        ''' Because this is forwarded, callers see only the destination types the wrapped converter
        ''' allows, even though ConvertTo can answer with a string first.
        ''' </summary>
        Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
            Return baseConverter.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            Return baseConverter.ConvertFrom(context, culture, value)
        End Function

        ''' <summary>
        ''' Forwarding these two lets an editor rebuild a value from its parts only when the wrapped
        ''' type supports that.
        ''' </summary>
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

        ''' <summary>
        ''' Any list of standard values comes unchanged from the wrapped converter.
        ''' </summary>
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
            ' When the property's ShouldSerializeX method reports a missing value, an empty string
            ' is shown instead of the 0 the getter would return.
            If ((Not (context) Is Nothing) _
                        AndAlso (context.PropertyDescriptor.ShouldSerializeValue(context.Instance) = False)) Then
                ' AndAlso skips the descriptor lookup when context is Nothing, and in that case
                ' the wrapped converter handles the value. The empty string is returned whatever
                ' destinationType was asked for.
                Return ""
            End If
            ' This line is reached when there is no context or ShouldSerializeValue returns True.
            ' For an integer value of 5 and a String destination, the wrapped converter would give
            ' "5".
            Return baseConverter.ConvertTo(context, culture, value, destinationType)
        End Function

    End Class
End Class
