Imports ThemeManagerServiceConnector
Imports System.ComponentModel

''' <summary>
''' Hosts the Theme Manager screens in MainContentControl and keeps a breadcrumb trail in
''' BreadCrumbStackPanel. The Tag of the first breadcrumb button is read back as the root
''' ThemeControl, and the Edit methods switch between that root and the image or colour screens.
''' </summary>
Public Class Main
    Implements INotifyPropertyChanged

#Region "Private Properties"
    Private _myName As String = "Theme Manager"
    Private _companyId As Integer
    Private _userName As String
#End Region

#Region "Public Properties"
    Public Property MyName As String
        Get
            Return _myName
        End Get
        Set(value As String)
            _myName = value
            RaisePropertyChanged("MyName")
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The window is its own DataContext so that bindings to MyName resolve. The root ThemeControl
    ''' is created here, shown with its cancel button collapsed, and registered as the first
    ''' breadcrumb.
    ''' </summary>
    Public Sub New(ByVal myCompanyId As Integer, ByVal myUserId As Integer, ByVal myUserName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Me

        _companyId = myCompanyId
        UserId = myUserId
        _userName = myUserName

        Dim myThemeControl As New ThemeControl(Me, Me, _companyId, _userName)
        myThemeControl.CancelUerButton.Visibility = Visibility.Collapsed
        Me.MainContentControl.Content = myThemeControl


        ' The root crumb is added with True, whereas the image screen's crumb is added with False.
        AddBreadCrumb("Theme Manager", myThemeControl, BreadCrumbStackPanel, True)
    End Sub
#End Region

    Public Sub EditTheme()
        Dim Changed As Boolean = False
        ' Leaving any screen other than the ThemeControl asks for confirmation, and the last
        ' breadcrumb is removed only on Yes.
        If Not TypeOf MainContentControl.Content Is ThemeControl Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit")
            If result = MsgBoxResult.Yes Then
                Changed = True
                RemoveBreadCrumb(BreadCrumbStackPanel)
            End If
        End If

        If Changed = True Then
            ' Only after a confirmed exit is the content restored from the first breadcrumb's Tag;
            ' when already on the ThemeControl, this method does nothing.
            Me.MainContentControl.Content = CType(BreadCrumbStackPanel.Children(0), Button).Tag
        End If
    End Sub


    Public Sub EditImages()
        ' Returning early when already on the image screen avoids stacking a second copy and a
        ' duplicate breadcrumb.
        If TypeOf MainContentControl.Content Is Image_Control Then
            Return
        End If

        Dim Changed As Boolean = False
        If Not TypeOf MainContentControl.Content Is ThemeControl Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit")
            If result = MsgBoxResult.Yes Then
                Changed = True
                RemoveBreadCrumb(BreadCrumbStackPanel)
            End If
        Else
            ' From the ThemeControl the switch goes ahead without asking.
            Changed = True
        End If

        If Changed = True Then
            Dim myThemeControl As ThemeControl = CType(BreadCrumbStackPanel.Children(0), Button).Tag
            ' The image screen is built from the root ThemeControl's MyTheme and pushed as a new
            ' breadcrumb.
            Dim myControl As New Image_Control(Me, myThemeControl, _companyId, myThemeControl.MyTheme, _userName)
            Me.MainContentControl.Content = myControl
            AddBreadCrumb("Image Management", myControl, BreadCrumbStackPanel, False)
        End If

    End Sub

    Public Sub EditColours()
        If TypeOf MainContentControl.Content Is ColourControl Then
            Return
        End If

        Dim Changed As Boolean = False
        If Not TypeOf MainContentControl.Content Is ThemeControl Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to exit without saving?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit")
            If result = MsgBoxResult.Yes Then
                Changed = True
                RemoveBreadCrumb(BreadCrumbStackPanel)
            End If
        Else
            Changed = True
        End If

        If Changed = True Then
            Dim MyThemeControl As ThemeControl = CType(BreadCrumbStackPanel.Children(0), Button).Tag
            ' Unlike EditImages, opening the colour screen is handed to the root ThemeControl's
            ' own EditColours.
            MyThemeControl.EditColours()
        End If

    End Sub

#Region "Property Changed"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#End Region

End Class
