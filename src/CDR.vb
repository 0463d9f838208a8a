''' <summary>
''' Holds a record of an identifier, a called number and a details string, all set once by the
''' constructor and exposed only through read-only properties; no value is checked or changed, so
''' null or empty strings pass through as given.
''' </summary>
Public Class CDR
    Private m_Id As String
    Private m_CalledNumber As String
    Private m_Details As String

    Public Sub New(ByVal Id As String, ByVal CalledNumber As String, ByVal Details As String)
        m_Id = Id
        m_CalledNumber = CalledNumber
        m_Details = Details
    End Sub

#Region "Properties"
    Public ReadOnly Property Id() As String
        Get
            Return m_Id
        End Get
    End Property

    Public ReadOnly Property CalledNumber() As String
        Get
            Return m_CalledNumber
        End Get
    End Property

    Public ReadOnly Property Details() As String
        Get
            Return m_Details
        End Get
    End Property
#End Region

End Class
