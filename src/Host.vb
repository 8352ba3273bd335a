Namespace Passwordstate

    Public Module Host

        Public Function QueryHostStatistics() As DataTable

            ' Returns exactly one row even for an empty Hosts table, since the aggregates have no
            ' GROUP BY. Each COUNT(CASE WHEN ... THEN 1 END) counts only matching hosts, because a
            ' CASE without ELSE yields NULL and COUNT skips NULLs: four hosts, two of them
            ' Windows, give Hosts 4 and Windows 2. The subqueries ignore the outer rows, and
            ' Resets counts only resets whose HostID is in Hosts.
            Return QueryData("SELECT COUNT(*) AS Hosts, " &
                             "COUNT(CASE WHEN HostType = 'Firewall' THEN 1 END) AS Firewall, COUNT(CASE WHEN HostType = 'OutOfBand' THEN 1 END) AS OutOfBand, " &
                             "COUNT(CASE WHEN HostType = 'Router' THEN 1 END) AS Router, COUNT(CASE WHEN HostType = 'Switch' THEN 1 END) AS Switch, " &
                             "COUNT(CASE WHEN HostType = 'Unix' THEN 1 END) AS Unix, COUNT(CASE WHEN HostType = 'Linux' THEN 1 END) AS Linux, " &
                             "COUNT(CASE WHEN HostType = 'Windows' THEN 1 END) AS Windows, COUNT(CASE WHEN Managed = 'False' THEN 1 END) AS Unmanaged, " &
                             "(SELECT COUNT(*) FROM PasswordResets r JOIN Hosts h ON h.HostID = r.HostID) AS Resets, " &
                             "(SELECT COUNT(*) FROM HostDocuments WHERE DocumentType = 'Host') AS HostDocuments, " &
                             "(SELECT COUNT(*) FROM HostDocuments WHERE DocumentType = 'HostFolder') AS HostFolderDocuments " &
                             "FROM Hosts")

        End Function

    End Module

End Namespace
