' Plain data classes that describe one export as a tree: one instance, with its building, company,
' person and typed items, plus a list of forms whose items carry labels and values. Nothing here
' validates or initialises values. Every string, object and list property starts as Nothing until
' a caller assigns it.
Imports System.ComponentModel
Public Class InstanceExportClass
    Public Class FormDetails
        Public Class FormItemDetails
            Public Property Ref As String
            Public Property Label As String
            Public Property Value As String
            ''' <summary>
            ''' Both the single Value and the Values list exist, and nothing here ties either one to
            ''' ItemType, so readers should handle either being Nothing.
            ''' </summary>
            Public Property Values As List(Of String)
            Public Property ItemType As String
        End Class
        Public Property Name As String
        Public Property Language As String
        ''' <summary>
        ''' The list is not created by this class, so assign a new list before adding form items.
        ''' </summary>
        Public Property Items As List(Of FormItemDetails)
    End Class
    Public Class InstanceDetails
        Public Class BuildingDetails
            Public Property AddressLine1 As String
            Public Property AddressLine2 As String
            Public Property AddressLine3 As String
            Public Property City As String
            Public Property PostCode As String
            Public Property Name As String
            Public Property Email As String
            Public Property Telephone As String
            Public Property UPRN As String
        End Class
        Public Class CompanyDetails
            Public Property AddressLine1 As String

            Public Property AddressLine2 As String

            Public Property AddressLine3 As String

            Public Property City As String

            Public Property PostCode As String

            Public Property Email As String

            Public Property Name As String

            Public Property RegNo As String

            Public Property Telephone As String

        End Class
        Public Class PersonDetails
            Public Property FirstName As String

            Public Property LastName As String

            Public Property Email As String

            Public Property Telephone As String

            Public Property EmployeeNo As String

        End Class
        Public Class ItemDetails
            ''' <summary>
            ''' Type is a plain Integer with no enum or range check, so any number is accepted.
            ''' </summary>
            Public Property Type As Integer
            Public Property Description As String
            Public Property Value As String
        End Class
        Public Property Building As BuildingDetails
        Public Property Company As CompanyDetails
        Public Property Person As PersonDetails
        ''' <summary>
        ''' Like Forms, this list starts as Nothing and must be assigned before items are added.
        ''' </summary>
        Public Property Items As List(Of ItemDetails)
        ''' <summary>
        ''' InstanceType is likewise an unchecked Integer, so this class gives its values no
        ''' meaning.
        ''' </summary>
        Public Property InstanceType As Integer
    End Class

    ''' <summary>
    ''' Instance and Forms are the only top-level members, and they are independent of each other;
    ''' neither property refers to the other.
    ''' </summary>
    Public Property Instance As InstanceDetails
    Public Property Forms As List(Of FormDetails)
End Class
