Partial Public Class CreateRelationship
End Class
