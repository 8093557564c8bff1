' Stand-in for the add-in framework (AddinExpress.MSO): only the module base that the add-in's
' AddinModule inherits. The host hands in its application object when it connects the module.
Namespace AddinExpress.MSO
    Public Class ADXAddinModule
        Public Property HostApplication As Object
    End Class
End Namespace
