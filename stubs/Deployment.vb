' Stand-in for ClickOnce, which Mono does not have (its System.Deployment holds no type).
' This program is never deployed by ClickOnce, so the member throws, as the real one does then,
' and its callers take their Catch branch.
Namespace My
    Partial Friend Class MyApplication
        Public Shadows ReadOnly Property Deployment As Object
            Get
                Throw New InvalidOperationException("Application identity is not set.")
            End Get
        End Property
    End Class
End Namespace
