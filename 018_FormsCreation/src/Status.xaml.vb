' Lets the user edit one status's name and RGB colour, then hands the result back through events
' rather than saving it here. One constructor loads a form status and the other a formset status;
' each fills the controls, locks the apply-to choice and keeps the record's ID. Handlers keep
' CurrentColor and StatusName in step with the controls. On save, the combo index decides which
' status objects are built from that shared state and raised.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media
Imports FormsManagerServiceConnector.FormsManagerSvc
Imports FormsManagerServiceConnector

Public Class Status
    Public Event FormCompleted(FormStatus As FilledFormStatus)
    Public Event FormsetCompleted(InstanceStatus As InstanceFormStatus)

    ''' <summary>
    ''' Stays 0 unless a constructor loaded an existing record. It is copied unchanged into the
    ''' object raised on save.
    ''' </summary>
    Public Property InstanceStatusID As Integer = 0
    Public Property FormStatusID As Integer = 0
    Public Property StatusName As String = ""

    ''' <summary>
    ''' Holds only red, green and blue. Alpha is not kept, and the constructors set it back to 255.
    ''' </summary>
    Public Property CurrentColor As FormationColor

    ''' <summary>
    ''' Updates the object CurrentColor references in place rather than replacing it. Nothing
    ''' happens while CurrentColor is Nothing, which is its state after the parameterless
    ''' constructor.
    ''' </summary>
    Private Sub ColorEditor_SelectedColorChanged(sender As Object, e As Telerik.Windows.Controls.ColorEditor.ColorChangeEventArgs) Handles ColourEditor.SelectedColorChanged
        If CurrentColor IsNot Nothing Then
            ColourChoice.Background = New SolidColorBrush(ColourEditor.SelectedColor)
            CurrentColor.Red = ColourEditor.SelectedColor.R
            CurrentColor.Green = ColourEditor.SelectedColor.G
            CurrentColor.Blue = ColourEditor.SelectedColor.B
        End If
    End Sub

    ''' <summary>
    ''' Needed because SaveButton_Click builds its objects from StatusName, not from the text box.
    ''' </summary>
    Private Sub StatusNameBox_TextChanged(sender As Object, e As TextChangedEventArgs) Handles StatusNameBox.TextChanged
        If StatusName IsNot Nothing Then
            StatusName = StatusNameBox.Text
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Loads an existing form status. The combo is fixed on forms and disabled, so saving raises
    ''' FormCompleted with this FrmFilledStatusID.
    ''' </summary>
    Public Sub New(details As FilledFormStatus)

        ' This call is required by the designer.
        InitializeComponent()

        If details Is Nothing Then

        End If

        StatusName = details.StatusName
        StatusNameBox.Text = StatusName
        CurrentColor = details.StatusColor
        ' CByte throws an OverflowException for any channel outside 0 to 255. For example, Red
        ' 200, Green 120 and Blue 0 give an opaque colour, since A is forced to 255.
        Dim c = New Color
        c.R = CByte(CurrentColor.Red)
        c.G = CByte(CurrentColor.Green)
        c.B = CByte(CurrentColor.Blue)
        c.A = 255

        ColourEditor.SelectedColor = c
        ApplyToCombo.SelectedItem = Forms
        ApplyToCombo.IsEnabled = False

        FormStatusID = details.FrmFilledStatusID

    End Sub

    ''' <summary>
    ''' Formset counterpart of the constructor above. It fixes the combo on formsets, so saving
    ''' raises FormsetCompleted with FrmInstanceStatusID.
    ''' </summary>
    Public Sub New(details As InstanceFormStatus)

        ' This call is required by the designer.
        InitializeComponent()

        StatusName = details.StatusName
        StatusNameBox.Text = StatusName
        CurrentColor = details.StatusColor
        Dim c = New Color
        c.R = CByte(CurrentColor.Red)
        c.G = CByte(CurrentColor.Green)
        c.B = CByte(CurrentColor.Blue)
        c.A = 255

        ColourEditor.SelectedColor = c
        ApplyToCombo.SelectedItem = Formsets
        ApplyToCombo.IsEnabled = False

        InstanceStatusID = details.FrmInstanceStatusID

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub CancelButton_Click() Handles CancelButton.MouseLeftButtonUp
        Me.DialogResult = False
    End Sub

    Public Sub SaveButton_Click() Handles SaveButton.MouseLeftButtonUp

        ' Each check shows a message and leaves the dialog open, so the user can correct the input
        ' and save again.
        If StatusNameBox.Text = "" Then
            MessageBox.Show("Please enter status name", "Status name missing")
            Exit Sub 'leave subroutine if no status name entered
        End If

        If ApplyToCombo.SelectedIndex < 0 Then
            MessageBox.Show("Please select whether you would like to apply the status to forms, formsets or both.", "Apply to missing")
            Exit Sub 'leave subroutine if no apply to option selected
        End If

        ' Without this, a dialog whose colour was never changed would raise objects with no
        ' colour. Instead, the editor's current colour is kept.
        If CurrentColor Is Nothing Then
            CurrentColor = New FormationColor With {.Red = ColourEditor.SelectedColor.R, .Green = ColourEditor.SelectedColor.G, .Blue = ColourEditor.SelectedColor.B}
        End If

        ' DialogResult is set before the events are raised, so handlers run after the dialog has
        ' been accepted.
        Me.DialogResult = True
        ' Index 0 means forms, 1 means formsets and 2 means both. With 2, both objects share one
        ' CurrentColor instance, and FormCompleted fires first.
        If ApplyToCombo.SelectedIndex = 0 Then
            'save form status
            Dim f As New FilledFormStatus With {
            .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
            .CompanyID = Globals.CompanyId,
            .Active = True,
            .FrmFilledStatusID = FormStatusID,
            .StatusColor = CurrentColor,
            .StatusName = StatusName
        }

            RaiseEvent FormCompleted(f)
        ElseIf ApplyToCombo.SelectedIndex = 1 Then
            'save instance form status
            Dim i As New InstanceFormStatus With {
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .FrmInstanceStatusID = InstanceStatusID,
                .StatusColor = CurrentColor,
                .StatusName = StatusName
            }
            RaiseEvent FormsetCompleted(i)
        ElseIf ApplyToCombo.SelectedIndex = 2 Then
            'save both
            Dim f As New FilledFormStatus With {
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .FrmFilledStatusID = FormStatusID,
                .StatusColor = CurrentColor,
                .StatusName = StatusName
            }

            RaiseEvent FormCompleted(f)

            Dim i As New InstanceFormStatus With {
                .SecurityDetails = FormsManagerServiceConnector.Globals.SecurityData,
                .CompanyID = Globals.CompanyId,
                .Active = True,
                .FrmInstanceStatusID = InstanceStatusID,
                .StatusColor = CurrentColor,
                .StatusName = StatusName
            }
            RaiseEvent FormsetCompleted(i)

        End If


    End Sub

    ''' <summary>
    ''' Swaps in a new FormationColor instead of changing the existing one, so a colour object
    ''' passed to a constructor is not altered by this handler.
    ''' </summary>
    Private Sub ColourEditor_SelectedColorChanging(sender As Object, e As Telerik.Windows.Controls.ColorEditor.ColorChangeEventArgs) Handles ColourEditor.SelectedColorChanging
        Dim c As FormationColor = New FormationColor
        c.Green = ColourEditor.SelectedColor.G
        c.Blue = ColourEditor.SelectedColor.B
        c.Red = ColourEditor.SelectedColor.R

        CurrentColor = c

        ColourChoice.Background = New SolidColorBrush(ColourEditor.SelectedColor)
    End Sub
End Class
