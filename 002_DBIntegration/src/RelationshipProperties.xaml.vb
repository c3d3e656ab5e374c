Imports DBIntegration.DBIntegrationSvc.StructureMap
Partial Public Class RelationshipProperties


    ''' <summary>
    ''' The relationship becomes the DataContext, so the panel's bindings read from it.
    ''' </summary>
    Public Sub New(ByRef relationship As Dependencies)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = relationship

    End Sub
End Class
