' A two-step email template editor that the user builds from a form definition and then inserts
' into. The constructor first builds a tree of placeholders. Fixed header entries come first,
' followed by form fields parsed from JSON, recursing into subforms fetched from the forms
' service. It then loads any saved HTML into the step-one editor. Next copies the document as HTML
' into the step-two editor beside that tree, and Previous copies it back. Finish exports the HTML
' into DocumentOutput on the design object passed in, while Cancel discards edits. Both Finish and
' Cancel restore the designs view, drop a breadcrumb and close the service client.
Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Input
Imports Newtonsoft.Json.Linq
''' <summary>
''' Interaction logic for EmailDesign.xaml
''' </summary>
Partial Public Class EmailDesign
    Inherits UserControl
    ''' <summary>
    ''' Host whose Content is swapped back to _documentDesigns when the user leaves by Cancel or
    ''' Finish.
    ''' </summary>
    Private _mainContentControl As ContentControl
    Private _breadCrumbStackPanel As StackPanel
    ''' <summary>
    ''' Step-one editor, shown first. Its document is replaced by an HTML round trip each time the
    ''' user returns from step two.
    ''' </summary>
    Public DocDesign As New RichTextBoxControl.DocDesign
    ''' <summary>
    ''' Step-two view holding the placeholder tree filled by FillTreeStarter and FillTree, plus its
    ''' own rich text box.
    ''' </summary>
    Public DocAssign As New EmailAssign
    Private _documentDesigns As EmailDesigns
    ''' <summary>
    ''' Supplies the saved HTML when the control opens and receives the exported HTML on Finish;
    ''' nothing else in this class changes it.
    ''' </summary>
    Private _design As FormsCreatorServiceConnector.FormsCreatorSvc.DesignOutput
    ''' <summary>
    ''' Single client shared by every subform lookup in FillTree, including nested ones.
    ''' CloseFormsService ends it when the user leaves by either button.
    ''' </summary>
    Private WithEvents newFormsService As FormsCreatorServiceConnector.FormsCreatorSvc.FormsCreationServiceClient = FormsCreatorServiceConnector.FormsCreatorServiceInstance.GetNewInstance()
    ''' <summary>
    ''' The fixed header entries are added before the form fields, so they sit at the top of the
    ''' tree. A Nothing formStructure leaves only those fixed entries.
    ''' </summary>
    Public Sub New(ByVal documentDesigns As EmailDesigns, ByVal mainContentControl As ContentControl, ByVal breadCrumbStackPanel As StackPanel, ByVal formStructure As String, ByVal design As FormsCreatorServiceConnector.FormsCreatorSvc.DesignOutput)

        ' This call is required by the designer.
        InitializeComponent()
        _mainContentControl = mainContentControl
        _breadCrumbStackPanel = breadCrumbStackPanel
        _documentDesigns = documentDesigns
        _design = design
        FillTreeStarter()
        ' An empty prefix makes top-level fields get tags of the form {{name}}, with no bracket
        ' path.
        FillTree(formStructure, DocAssign.RadTreeView, "")
        Dim formatProvider As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider()
        ' With no saved output, the step-one editor keeps whatever document it starts with.
        If _design.DocumentOutput IsNot Nothing Then
            DocDesign.RadRichTextBoxExternal.Document = formatProvider.Import(_design.DocumentOutput)
        End If
        ContenRadTransitionControl.Content = DocDesign
    End Sub
    ''' <summary>
    ''' Adds five root items in order: a coloured heading, three clickable header entries, then a
    ''' second heading. Headings carry no ItemTag and no hand cursor. The entries carry an ItemTag
    ''' with a bracketed tag, a header type and no JSON, because they map to no form field.
    ''' </summary>
    Private Sub FillTreeStarter()


            'Header Details
            Dim HeaderDetails As New Telerik.Windows.Controls.RadTreeViewItem
            HeaderDetails.Header = "Header Details"
            HeaderDetails.Foreground = New SolidColorBrush(Colors.White)
            ' The same blue that LogonButton_MouseLeave uses as the resting button colour.
            HeaderDetails.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
            DocAssign.RadTreeView.Items.Add(HeaderDetails)
        ' MyJson stays Nothing because this entry is not backed by any form field.
        Dim MetaObjectJsonTag As New ItemTag With {
                .MyJson = Nothing,
                .MyTag = "[MetaObject]",
                .MyType = ItemTag.Type.HeaderMeta
            }
            Dim MetaObject As New Telerik.Windows.Controls.RadTreeViewItem With {
                .Tag = MetaObjectJsonTag,
                .Header = "Meta Data Details",
                .Cursor = Cursors.Hand
            }
            DocAssign.RadTreeView.Items.Add(MetaObject)
        'Completed by
        Dim CompletedByJsonTag As New ItemTag With {
            .MyJson = Nothing,
            .MyTag = "[CompletedBy]",
            .MyType = ItemTag.Type.HeaderName
        }
        Dim CompletedByObject As New Telerik.Windows.Controls.RadTreeViewItem With {
            .Tag = CompletedByJsonTag,
            .Header = "Completed By",
            .Cursor = Cursors.Hand
        }
        ' Entries are added straight to the tree root, not nested under the Header Details
        ' heading.
        DocAssign.RadTreeView.Items.Add(CompletedByObject)
        'Date Completed
        Dim DateCompletedJsonTag As New ItemTag With {
                .MyJson = Nothing,
                .MyTag = "[DateCompleted]",
                .MyType = ItemTag.Type.HeaderDate
            }
            Dim DateCompletedObject As New Telerik.Windows.Controls.RadTreeViewItem With {
                .Tag = DateCompletedJsonTag,
                .Header = "Date Completed",
                .Cursor = Cursors.Hand
            }
            DocAssign.RadTreeView.Items.Add(DateCompletedObject)

            'Form Details
            Dim FormDetails As New Telerik.Windows.Controls.RadTreeViewItem
            FormDetails.Header = "Form Fields"
            FormDetails.Foreground = New SolidColorBrush(Colors.White)
            FormDetails.Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
            ' Added last so the form fields that FillTree appends to the same root appear after
            ' this heading, as siblings rather than children.
            DocAssign.RadTreeView.Items.Add(FormDetails)
        End Sub
    ''' <summary>
    ''' Expects JSON with form_id and a form_fields object, where each property is one field whose
    ''' value holds at least type and label. Tags encode the subform path. Field f1 at top level
    ''' gives {{f1}}. Under subform s2 it gives {{s2[f1]}}. Under s3 inside s2 the prefix is s2[s3],
    ''' so it gives {{s2[s3][f1]}}.
    ''' </summary>
    Private Sub FillTree(ByVal jSonString As String, ByVal rootObject As Object, prefix As String)
        ' A Nothing string adds nothing, which also covers a subform whose service reply has no
        ' FormData.
        If jSonString IsNot Nothing Then
            Dim obj As JObject = JObject.Parse(jSonString)
            ' Kept so every subform requested at this level names this form as its parent.
            Dim formId As Integer = CType(obj.Item("form_id"), Integer)
            For Each x As JProperty In obj.Item("form_fields").Children
                ' Fields of these five types are left out of the tree entirely, with no item and
                ' no tag.
                If x.First("type") <> "document" And x.First("type") <> "audio" And x.First("type") <> "video" And x.First("type") <> "documentupload" And x.First("type") <> "counter" Then
                Dim itemTemplate As New Telerik.Windows.Controls.RadTreeViewItem
                ' The header shows the full label, spaces included.
                itemTemplate.Header = x.Value.Item("label").ToString
                Dim Label As String = x.Value.Item("label")
                Label = Label.Replace(" ", "_")
                    If Label.Length > 10 Then
                        Label = Label.Substring(0, 10) & "..."
                    End If
                    ' Holds the whole JProperty so code reading the tree item can reach the
                    ' field's definition, not just its tag.
                    Dim jsonTag As New ItemTag With {
                        .MyJson = x
                    }
                    If String.IsNullOrEmpty(prefix) Then
                        ' The property name, not the label, forms the placeholder, so renaming a
                        ' label does not change existing tags.
                        jsonTag.MyTag = "{{" & x.Name & "}}"
                    Else
                        jsonTag.MyTag = "{{" & prefix & "[" & x.Name & "]}}"
                    End If
                    ' Every field item gets the hand cursor, unlike the two section headings.
                    itemTemplate.Cursor = Cursors.Hand
                    ' Each recognised type sets an icon and an ItemTag type. Several media types
                    ' (image, editableImage, docusign, sketch, advancedDrawing, additionalPhoto)
                    ' share ItemTag.Type.Image, and multiSelectGroup shares Input. A type not
                    ' listed here keeps the item's default icon and leaves MyType unset, but the
                    ' item is still added.
                    If x.First("type") = "formLabel" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/Label.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Formlabel
                    ElseIf x.First("type") = "input" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/TextInput.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Input
                    ElseIf x.First("type") = "multiSelectGroup" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Selection/CheckMark.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Input
                    ElseIf x.First("type") = "textarea" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/Memo.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.TextArea
                    ElseIf x.First("type") = "summarynumeric" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Summary/NumberSummary.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.SummaryNumeric
                    ElseIf x.First("type") = "summarytext" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Summary/TextSummary.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.SummaryText
                    ElseIf x.First("type") = "address" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Address/Address.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Address
                    ElseIf x.First("type") = "selectGroup" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Selection/Selection.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.SelectGroup
                    ElseIf x.First("type") = "checkGroup" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Selection/Check.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.CheckGroup
                    ElseIf x.First("type") = "radioGroup" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Selection/Radio.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.RadioGroup
                    ElseIf x.First("type") = "dateGroup" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Date/Date.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.DateGroup
                    ElseIf x.First("type") = "datetime" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Date/DateTime.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.DateTime
                    ElseIf x.First("type") = "time" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Date/Clock.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Time
                    ElseIf x.First("type") = "password" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Advanced/Password.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Password
                    ElseIf x.First("type") = "image" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Photo.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "editableImage" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Photo.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "docusign" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Sign.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "sketch" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Advanced.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "grid" Then
                        ' Grid reuses the address icon while keeping its own Grid type.
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Address/Address.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Grid
                    ElseIf x.First("type") = "calculator" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Advanced/Calculator.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Calculator
                    ElseIf x.First("type") = "numeric" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/Number.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Numeric
                    ElseIf x.First("type") = "displaytext" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/DisplayText.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.LargeDisplayText
                    ElseIf x.First("type") = "currency" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/Currency.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Currency
                    ElseIf x.First("type") = "advancedDrawing" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Advanced.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "additionalPhoto" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Media/Photo.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Image
                    ElseIf x.First("type") = "configurableGrid" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Advanced/Configurable Grid.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.ConfigurableGrid
                    ElseIf x.First("type") = "verticalGrid" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Advanced/Configurable Grid.png", System.UriKind.Relative)
                        ' Shares the configurable grid icon but has its own verticalGrid type.
                        jsonTag.MyType = ItemTag.Type.verticalGrid
                    ElseIf x.First("type") = "lookupDropdown" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Advanced/Lookup.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.LookUpDropDown
                    ElseIf x.First("type") = "subform" Then
                        itemTemplate.DefaultImageSrc = New System.Uri("/Images/Creator/Basic/Subform.png", System.UriKind.Relative)
                        jsonTag.MyType = ItemTag.Type.Subform
                        ' The subform id comes from the tab_id entry inside the field's option
                        ' object. Val turns a non-numeric value into 0, and a missing tab_id also
                        ' leaves 0, so either case requests FormID 0.
                        Dim TabId As Integer = 0
                        For Each y As JProperty In x.Value.Item("option")
                            If y.Name = "tab_id" Then
                                Dim myID As String = y.Value.ToString
                                TabId = Val(myID)
                            End If
                        Next
                        ' Request for the subform's structure, linked to the current form_id and
                        ' sent with the global company and security data.
                        Dim Myform As New FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureClass() With {
                            .Method = FormsCreatorServiceConnector.FormsCreatorSvc.FormMethodForm.GetSubform,
                            .ParentFormID = formId,
                            .Security = FormsCreatorServiceConnector.Globals.SecurityData,
                            .FormID = TabId,
                            .Active = True,
                            .CompanyID = Globals.CompanyId
                        }
                        ' A synchronous call made while the constructor is still running. Opening
                        ' the control therefore waits on one service round trip per subform at
                        ' every nesting depth.
                        Dim frm As FormsCreatorServiceConnector.FormsCreatorSvc.FormStructureReturnClass = newFormsService.FormsFunctions(Myform)
                        Dim prnt As String = ""
                        ' Builds the path prefix the children will use. Top-level subform s2
                        ' passes s2, and a subform s3 inside it passes s2[s3].
                        If String.IsNullOrEmpty(prefix) Then
                            prnt = x.Name
                        Else
                            prnt = prefix & "[" & x.Name & "]"
                        End If
                        ' Recursion puts the subform's fields under this item instead of at the
                        ' root, using the subform's own form_id for any deeper subforms.
                        FillTree(frm.Forms.FormData, itemTemplate, prnt)
                        itemTemplate.Tag = ""
                    End If
                ' Subform items also end up carrying their own ItemTag with the Subform type.
                itemTemplate.Tag = jsonTag
                ' rootObject is the tree itself for top-level fields and the parent subform's item
                ' during recursion.
                If TypeOf (rootObject) Is Telerik.Windows.Controls.RadTreeView Then
                    CType(rootObject, Telerik.Windows.Controls.RadTreeView).Items.Add(itemTemplate)
                Else
                    CType(rootObject, Telerik.Windows.Controls.RadTreeViewItem).Items.Add(itemTemplate)
                End If
                End If
            Next
        End If
    End Sub
    Private Sub BtnCancel_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnCancel.MouseLeftButtonUp
        ' Answering No leaves both editors and the design object untouched.
        Dim msgBoxStyle As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        Dim result As MsgBoxResult = MsgBox("Are you sure you want to exit without saving?", msgBoxStyle, "Exit")
        If result = MsgBoxResult.Yes Then
            ' Leaving this way does not write to _design.DocumentOutput, so the last saved HTML
            ' stays as it was.
            _mainContentControl.Content = _documentDesigns
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
            CloseFormsService()
        End If
    End Sub
    ''' <summary>
    ''' Close can throw if the channel is faulted. Abort then tears the client down without
    ''' throwing, so leaving the editor does not fail on a broken connection.
    ''' </summary>
    Private Sub CloseFormsService()
        Try
            newFormsService.Close()
        Catch
            newFormsService.Abort()
        End Try
    End Sub
    Private Sub BtnNext_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnNext.MouseLeftButtonUp
        ' Checking which view is shown decides the step: from step one this advances, and from
        ' step two it finishes.
        If ContenRadTransitionControl.Content Is DocDesign Then
            HeaderTextBlock.Text = "Email Design - Part 2"
            Dim formatProvider As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider()
            ' The document is copied through HTML, so the step-two editor gets a fresh document
            ' built from the export. Anything the HTML format provider does not carry is lost on
            ' each pass.
            Dim html As String = formatProvider.Export(DocDesign.RadRichTextBoxExternal.Document)
            DocAssign.RadRichTextBox.Document = formatProvider.Import(html)
            ' From here the user works in DocAssign's editor, which Finish exports and Previous
            ' copies back.
            ContenRadTransitionControl.Content = DocAssign
            SlideAndZoomTransition.SlideDirection = FlowDirection.RightToLeft
            BtnPrevious.Visibility = Visibility.Visible
            ' The same button now finishes, so the next click goes to the Else branch.
            NextTextBlock.Text = "Finish"
        Else
            'Finish
            Dim formatProvider As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider()
            ' These export settings apply only to the saved output, not to the HTML copies made
            ' when switching steps.
            Dim setting As New Telerik.Windows.Documents.FormatProviders.Html.HtmlExportSettings
            setting.ImageExportMode = CType(2, Telerik.Windows.Documents.FormatProviders.Html.ImageExportMode)
            formatProvider.ExportSettings = setting
            ' The saved output comes from the step-two editor, which is the only one visible at
            ' this point.
            _design.DocumentOutput = formatProvider.Export(DocAssign.RadRichTextBox.Document)
            _mainContentControl.Content = _documentDesigns
            Globals.RemoveBreadCrumb(_breadCrumbStackPanel)
            CloseFormsService()
        End If
    End Sub
    ''' <summary>
    ''' The reverse of the Next step: copies the step-two document back into the step-one editor, so
    ''' edits made next to the tree are kept.
    ''' </summary>
    Private Sub BtnPrevious_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles BtnPrevious.MouseLeftButtonUp
        HeaderTextBlock.Text = "Email Design - Part 1"
        Dim formatProvider As New Telerik.Windows.Documents.FormatProviders.Html.HtmlFormatProvider()
        Dim html As String = formatProvider.Export(DocAssign.RadRichTextBox.Document)
        DocDesign.RadRichTextBoxExternal.Document = formatProvider.Import(html)
        ContenRadTransitionControl.Content = DocDesign
        ' The slide runs the opposite way to Next, so the direction matches which step is being
        ' shown.
        SlideAndZoomTransition.SlideDirection = FlowDirection.LeftToRight
        NextTextBlock.Text = "Next"
        ' Hidden because step one has no earlier step. Next shows it again.
        BtnPrevious.Visibility = Visibility.Collapsed
    End Sub
    Private Sub CancelButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseEnter
        ' Hover highlight for Cancel. The cast assumes the button element is a Border.
        CType(sender, Border).Background = New SolidColorBrush(Colors.LightGray)
    End Sub
    Private Sub CancelButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnCancel.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Colors.Gray)
    End Sub
    Private Sub LogonButton_MouseEnter(sender As Object, e As MouseEventArgs) Handles BtnNext.MouseEnter, BtnPrevious.MouseEnter
        ' Next and Previous share these handlers, lightening to this blue on hover and returning
        ' to the resting blue on leave.
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(101, 177, 212))
    End Sub
    Private Sub LogonButton_MouseLeave(sender As Object, e As MouseEventArgs) Handles BtnNext.MouseLeave, BtnPrevious.MouseLeave
        CType(sender, Border).Background = New SolidColorBrush(Color.FromRgb(37, 160, 218))
    End Sub
End Class
