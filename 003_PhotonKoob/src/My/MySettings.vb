' Gives the My.MySettings class a public constructor that only calls the base constructor.
Namespace My
Partial Friend NotInheritable Class MySettings

    Public Sub New()
        MyBase.New()
    End Sub

End Class
End Namespace
