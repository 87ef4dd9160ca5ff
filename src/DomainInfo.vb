''' <summary>
''' Plain holder that pairs a domain name with whether the computer is joined.
''' </summary>
Public Class DomainInfo
    Public Domain As String
    Public Joined As Boolean
End Class
