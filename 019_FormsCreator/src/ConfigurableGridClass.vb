''' <summary>
''' Describes a configurable grid by title, name and type, with a currency option and a list of
''' child controls.
''' </summary>
Public Class ConfigurableGridClass


    ''' <summary>
    ''' Both option and child are created with the instance, so neither is Nothing unless
    ''' reassigned.
    ''' </summary>
    Public Property [option] As New ConfigGridOption

    Public Property child As New List(Of ConfigChildControls)

    Public Property title As String

    Public Property name As String

    Public Property type As String


    Public Class ConfigChildControls
        Public Property type As String
        Public Property label As String
        ''' <summary>
        ''' Kept as a String rather than a number.
        ''' </summary>
        Public Property order As String

    End Class
    Public Class ConfigGridOption

        Public Property currency As String
    End Class

End Class
