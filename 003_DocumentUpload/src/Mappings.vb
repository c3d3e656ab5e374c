' Holds one index-to-field mapping as bindable properties. Every setter stores the value in its
' backing field first and then raises PropertyChanged with that property's own name, so a
' data-bound view reads the new value when it refreshes. Setters raise the event even when the
' assigned value equals the current one, and no value is checked.
Imports System.ComponentModel

Public Class Mappings
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so properties can be set before any
    ''' binding exists.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
    Private _indexName As String
    Public Property IndexName() As String
        Get
            Return _indexName
        End Get
        Set(value As String)
            _indexName = value
            RaisePropertyChanged("IndexName")
        End Set
    End Property
    Private _indexNameLabel As String
    Public Property IndexNameLabel() As String
        Get
            Return _indexNameLabel
        End Get
        Set(value As String)
            _indexNameLabel = value
            RaisePropertyChanged("IndexNameLabel")
        End Set
    End Property
    Private _indexMappingField As String
    Public Property IndexMappingField() As String
        Get
            Return _indexMappingField
        End Get
        Set(value As String)
            _indexMappingField = value
            RaisePropertyChanged("IndexMappingField")
        End Set
    End Property

    Private _isMeta As Boolean
    Public Property IsMeta() As Boolean
        Get
            Return _isMeta
        End Get
        Set(value As Boolean)
            _isMeta = value
            RaisePropertyChanged("IsMeta")
        End Set
    End Property
    Private _dataType As String
    Public Property DataType() As String
        Get
            Return _dataType
        End Get
        Set(value As String)
            _dataType = value
            RaisePropertyChanged("DataType")
        End Set
    End Property
    ''' <summary>
    ''' The setter raises "IndexMappedFieldName", the property's name rather than this field's,
    ''' because bindings match on the property name.
    ''' </summary>
    Private _indexMappingFielddName As String
    Public Property IndexMappedFieldName() As String
        Get
            Return _indexMappingFielddName
        End Get
        Set(value As String)
            _indexMappingFielddName = value
            RaisePropertyChanged("IndexMappedFieldName")
        End Set
    End Property
End Class
