Public Class UrlBuilder
    Private ReadOnly _scheme As String
    Private ReadOnly _host As String
    Private ReadOnly _queries As Dictionary(Of String, Object)
    Private _port As Integer?

    Public Sub New(ByVal host As String)
        Me.New("http://", host)
    End Sub

    Public Sub New(ByVal scheme As String, ByVal host As String)
        Me.New(scheme, host, 80)
    End Sub

    Public Sub New(ByVal scheme As String, ByVal host As String, ByVal port As Integer?)
        _scheme = scheme.Replace("://", "") & "://"
        _host = host
        _queries = New Dictionary(Of String, Object)()
        _port = port
    End Sub

    Public Function AddQuery(ByVal key As String, ByVal value As Object) As UrlBuilder
        ' Adding a key that is already present throws ArgumentException.
        _queries.Add(key, value)
        Return Me
    End Function

    Public Overrides Function ToString() As String
        Dim urlBuilder = New System.Text.StringBuilder().Append(_scheme).Append(_host)
        If (_port.HasValue) Then
            urlBuilder.Append(":" & _port)
        End If

        ' Only values are URL-encoded, not keys. A Nothing value throws here when ToString is
        ' called on it.
        Dim queryStrings = _queries.Select(Function(p) p.Key & "=" & EncodeValue(p.Value.ToString())).ToList()
        Dim totalQueries = String.Join("&", queryStrings)
        ' With no queries, no "?" is added.
        urlBuilder.Append(If((totalQueries.Length > 0), ("?" & totalQueries), ""))
        Return urlBuilder.ToString()
    End Function

    Private Function EncodeValue(ByVal value As String) As String
        ' HttpUtility.UrlEncode writes spaces as "+".
        Return System.Web.HttpUtility.UrlEncode(value)
    End Function
End Class
