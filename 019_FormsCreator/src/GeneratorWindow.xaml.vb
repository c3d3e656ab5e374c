Imports System.ComponentModel

Partial Public Class MainWindow
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged

#Region "UI"

#End Region


End Class
