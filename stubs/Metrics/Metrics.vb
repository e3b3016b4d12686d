' Stand-in for Jallenex.Metrics, the maker's usage-metrics library: it counts each action from
' Start to Stop and on Stop writes the counts, with the product and client, through Trace.
Public Class Metrics
    Private m_product As String
    Private m_client As String
    Private ReadOnly m_counts As New Dictionary(Of String, Integer)

    Public Sub Start(ByVal productName As String, ByVal productVersion As String, ByVal clientName As String, ByVal clientVersion As String, ByVal licensePath As String)
        m_product = productName & " " & productVersion
        m_client = clientName & " " & clientVersion
        m_counts.Clear()
    End Sub

    Public Sub IncrementCounter(ByVal name As String, ByVal count As Integer)
        Dim current As Integer
        m_counts.TryGetValue(name, current)
        m_counts(name) = current + count
    End Sub

    Public Sub [Stop]()
        System.Diagnostics.Trace.WriteLine("Metrics: " & m_product & " in " & m_client)
        For Each pair As KeyValuePair(Of String, Integer) In m_counts
            System.Diagnostics.Trace.WriteLine("Metrics: " & pair.Key & " = " & pair.Value)
        Next
        m_counts.Clear()
    End Sub
End Class
