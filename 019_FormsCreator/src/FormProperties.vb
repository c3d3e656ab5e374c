''' <summary>
''' Plain data holder of eight settable properties, three Integer and five Boolean, with no logic;
''' unset values stay 0 or False.
''' </summary>
Public Class FormProperties
    Public Property StatusID As Integer
    Public Property IsSQLForm As Boolean
    Public Property SQLStatusID As Integer
    Public Property FormCycler As Boolean
    Public Property LockScrolling As Boolean
    Public Property SubmissionLock As Boolean
    Public Property MetaDataLink As Integer
    Public Property DispatchOnly As Boolean
End Class
