' Stand-in for the client library of an online CD track-title (CDDB) server. That server no longer
' exists and no registry serves the client, so this keeps only the members the program calls and
' makes no network call: GetSites lists the one site given to SetDefaultSiteAddress, Query answers
' "202" (no match) and Read finds no entry, so the callers take their own no-match paths.
Namespace Global.Freedb

    Public Class Site
        Private ReadOnly m_protocol As String
        Private ReadOnly m_address As String

        Public Sub New(ByVal protocol As String, ByVal address As String)
            m_protocol = protocol
            m_address = address
        End Sub

        Public ReadOnly Property Description() As String
            Get
                Return m_address
            End Get
        End Property

        Public Function GetUrl() As String
            Return m_protocol & "://" & m_address
        End Function
    End Class

    Public Class SiteCollection
        Inherits System.Collections.Generic.List(Of Site)
    End Class

    Public Class QueryResult
        Public Title As String
    End Class

    Public Class QueryResultCollection
        Inherits System.Collections.Generic.List(Of QueryResult)
    End Class

    Public Class Track
        Public Title As String
    End Class

    Public Class CDEntry
        Public Tracks As New System.Collections.Generic.List(Of Track)
    End Class

    Public Class FreedbHelper
        Public Const NoMatch As String = "202"
        Public UserName As String
        Public Hostname As String
        Public ClientName As String
        Public Version As String
        Private m_siteAddress As String

        Public Sub SetDefaultSiteAddress(ByVal address As String)
            m_siteAddress = address
        End Sub

        Public Function GetSites(ByVal protocol As String, ByRef sites As SiteCollection) As String
            sites.Add(New Site(protocol, m_siteAddress))
            Return "210"
        End Function

        Public Function Query(ByVal cddbQuery As String, ByRef result As QueryResult, ByRef matches As QueryResultCollection) As String
            result = Nothing
            Return NoMatch
        End Function

        Public Function Read(ByVal result As QueryResult, ByRef entry As CDEntry) As String
            entry = Nothing
            Return "401"
        End Function
    End Class

End Namespace
