' A WPF binding converter whose Convert passes the value through unchanged and whose ConvertBack
' returns the value's string form.
Imports System.Globalization
Imports System.Windows.Data
Imports FormsCreatorServiceConnector

Namespace Views.MetaData.SubMetaItems
    Public Class StringToIntConverter
        Implements System.Windows.Data.IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Try
                Return value
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Try
                ' A Nothing value makes ToString throw, and the catch turns that into a Nothing
                ' result for the binding.
                Return value.ToString
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
