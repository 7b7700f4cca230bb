Imports System.ComponentModel
Imports System.Globalization

Namespace TypeConverters

    ''' <summary>
    ''' Converts a String member to and from the text shown in the options grid: the text is the
    ''' value, unchanged.
    ''' </summary>
    Public Class ConverterGeneric
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then Return value
            Return MyBase.ConvertFrom(context, culture, value)
        End Function

    End Class

End Namespace
