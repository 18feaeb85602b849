' Stand-in for the Eldevo licence client, which can't be had here. It always refuses: no licence
' is granted to any application and no days remain.
Public Class CLientLicense

    ''' <summary>The application asking for a licence.</summary>
    Public Property App As String

    ''' <summary>Days left on the licence: always 0, as no licence is granted.</summary>
    Public ReadOnly Property RemainingDays As Integer
        Get
            Return 0
        End Get
    End Property

End Class
