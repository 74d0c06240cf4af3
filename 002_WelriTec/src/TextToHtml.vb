Imports System.Text
Imports System.Web

Public Class TextToHtml
    Public Sub New()
    End Sub
    Private Const TabSize As Integer = 4
    Private Shared sjisEnc As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Characters that Shift_JIS encodes in two bytes count as full width and take two columns.
    ''' </summary>
    Public Shared Function IsZenkaku(ByVal c As Char) As Boolean
        Return sjisEnc.GetByteCount(New Char() {c}) = 2
    End Function

    Public Shared Function ExpandTabs(ByVal s As String) As String
        Dim count As Integer = 0
        Dim sb As New System.Text.StringBuilder()
        For Each c As Char In s
            If c = ControlChars.Tab Then
                sb.Append(" "c, TabSize - (count Mod TabSize))
                count = 0
            Else
                sb.Append(c)
                count += 1
                If IsZenkaku(c) Then count += 1
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Tabs are expanded before encoding so columns count the original characters. Encoding
    ''' then precedes the &amp;nbsp; and &lt;br&gt; added afterwards so they stay markup. Every
    ''' space becomes &amp;nbsp; so runs of spaces survive.
    ''' </summary>
    Public Shared Function GetHTML(ByVal str As String) As String
        Dim html As String
        html = ExpandTabs(str)
        html = HttpUtility.HtmlEncode(html)
        html = html.Replace(" ", "&nbsp;") & "<br>"
        Return html

    End Function


End Class
