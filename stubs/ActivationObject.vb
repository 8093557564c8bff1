' Stand-in for the licence server's activation object (OBTERELActCom64). It always refuses:
' IsActivated is False, no update page is reachable and error reports cannot be sent.
Namespace OBTERELActCom64
    Public Class ActivationObject
        Public Property ApplicationName As String
        Public Property FormTopPosition As Long
        Public Property FormLeftPosition As Long
        Public Property MaxUsesNumber As Integer
        Public Property SupportEmailAddress As String
        Public Property SupportPhoneNumber As String
        Public Property VersionNumberMajor As String
        Public Property VersionNumberMinor As String
        Public Property VersionNumberRev As String
        Public Property DisplayName As String

        Public ReadOnly Property IsActivated As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property UpdateAvailable As String
            Get
                Return "Not Connected"
            End Get
        End Property

        Public Sub SubmitError(sErrorText As String)
            Throw New InvalidOperationException("The licence server cannot be reached.")
        End Sub
    End Class
End Namespace
