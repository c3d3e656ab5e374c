' Plain data holder with two item tags, two item IDs and document text.
Imports Telerik.Windows.Documents.FormatProviders.Xaml

Public Class RichTextBoxDocumentOutputClass
    Public Property Tag1 As ItemTag
    Public Property Tag2 As ItemTag
    Public Property ItemID1 As Integer
    Public Property ItemID2 As Integer
    Public Property Document As String

End Class
