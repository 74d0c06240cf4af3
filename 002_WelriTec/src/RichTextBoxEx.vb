' A rich text box that colours keywords by rebuilding its own RTF on every text change. The four
' keyword arrays and their colours are flattened once into KeyWords. On each change the plain text
' is copied into a helper box, and the helper's RTF gets a four-colour table in its header.
' Keyword matches in the body are wrapped in \cfN ... \cf0, and the result is loaded back with the
' caret restored. IME composition messages are raised as events so the owner can tell when
' conversion is in progress.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Public Class RichTextBoxEx
    Inherits RichTextBox

    Public Property keywords1 As String()

    Public Property keywords2 As String()
    Public Property keywords3 As String()
    Public Property keywords4 As String()

    Public Property WordColor1 As Color = Color.Blue
    Public Property WordColor2 As Color = Color.FromArgb(0, 192, 200)
    Public Property WordColor3 As Color = Color.Red
    Public Property WordColor4 As Color = Color.Green

    ''' <summary>
    ''' False leaves the text uncoloured.
    ''' </summary>
    Public Property OnColor As Boolean = True

    Public Property KeyWords As List(Of Class_Keyword)
    ''' <summary>
    ''' Helper box that is never shown; it receives only plain text, so the RTF taken from it
    ''' carries no earlier colour codes to rewrite.
    ''' </summary>
    Dim Rtb As RichTextBox

    Public Event OnImeComposition()
    Public Event OnImeEndComposition()
    Private Const WM_IME_ENDCOMPOSITION As Integer = &H10E
    Private Const WM_IME_COMPOSITION As Integer = &H10F
    ''' <summary>
    ''' Reports IME conversion, so the owner can wait for it to end.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case WM_IME_COMPOSITION
                RaiseEvent OnImeComposition()
            Case WM_IME_ENDCOMPOSITION
                RaiseEvent OnImeEndComposition()
        End Select
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Keywords and the helper box are built once, on first focus or on the first text change
    ''' before it. Later changes to keywords or colours are not picked up.
    ''' </summary>
    Private Sub RichTextBoxEx_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        If Rtb Is Nothing Then
            Rtb = New RichTextBox
            Rtb.Font = Me.Font
            Rtb.LanguageOption = RichTextBoxLanguageOptions.UIFonts
            Me.LanguageOption = RichTextBoxLanguageOptions.UIFonts
            KeyWords = New List(Of Class_Keyword)
            Dim List As New List(Of Class_Keyword)
            If Me.keywords1 IsNot Nothing Then
                For Each Word In Me.keywords1
                    ' Each word is inserted into a regex pattern as it stands, so regex characters
                    ' in it act as pattern syntax and a single entry can match several words.
                    Dim KWD As New Class_Keyword With {.KeyWordList = Word, .WordColor = Me.WordColor1}
                    List.Add(KWD)
                Next
            End If
            If Me.keywords2 IsNot Nothing Then
                For Each Word In Me.keywords2
                    Dim KWD As New Class_Keyword With {.KeyWordList = Word, .WordColor = Me.WordColor2}
                    List.Add(KWD)
                Next
            End If
            If Me.keywords3 IsNot Nothing Then
                For Each Word In Me.keywords3
                    Dim KWD As New Class_Keyword With {.KeyWordList = Word, .WordColor = Me.WordColor3}
                    List.Add(KWD)
                Next
            End If
            If Me.keywords4 IsNot Nothing Then
                For Each Word In Me.keywords4
                    Dim KWD As New Class_Keyword With {.KeyWordList = Word, .WordColor = Me.WordColor4}
                    List.Add(KWD)
                Next
            End If
            Me.KeyWords.AddRange(List.ToArray)
        End If
    End Sub

    Public Property BeforeRegExString As String = ""
    Public Property AfterRegExString As String = ""
    Private ColorTable As String
    ''' <summary>
    ''' Set while the RTF is replaced, because assigning Rtf raises TextChanged again; the nested
    ''' call sees True and skips recolouring.
    ''' </summary>
    Private flg As Boolean = False
    Private Sub Me_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        If Me.DesignMode OrElse Not Me.OnColor Then
            Exit Sub
        End If
        If Rtb Is Nothing Then RichTextBoxEx_GotFocus(Me, e)
        ' Replacing the RTF moves the caret, so its position is saved here and put back at the
        ' end.
        Dim tmpSelStart As Integer = Me.SelectionStart
        Me.Rtb.Text = Me.Text
        If flg = False Then
            ' When the text ends in two spaces, colouring is skipped for this change.
            If Me.Text.EndsWith("  ") Then

            Else
                flg = True
                Me.SetKeyWordColor(Me.Rtb, Me)
                flg = False
            End If
        End If
        Me.SelectionStart = tmpSelStart
    End Sub
    Private Function SetWordColor() As String
        ' Table order fixes \cf1 to \cf4 to WordColor1 to WordColor4, with \cf0 left as the
        ' default colour. For example, Color.Blue yields "\red0\green0\blue255;" as the first
        ' entry.
        Dim ColorTable As String = "{\colortbl ;"
        Dim Red2 As String = "\red" & WordColor1.R
        Dim Green2 As String = "\green" & WordColor1.G
        Dim Blue2 As String = "\blue" & WordColor1.B

        Dim Red4 As String = "\red" & WordColor2.R
        Dim Green4 As String = "\green" & WordColor2.G
        Dim Blue4 As String = "\blue" & WordColor2.B

        Dim Red6 As String = "\red" & WordColor3.R
        Dim Green6 As String = "\green" & WordColor3.G
        Dim Blue6 As String = "\blue" & WordColor3.B

        Dim Red8 As String = "\red" & WordColor4.R
        Dim Green8 As String = "\green" & WordColor4.G
        Dim Blue8 As String = "\blue" & WordColor4.B

        ColorTable = ColorTable & Red2 & Green2 & Blue2 & ";" & Red4 & Green4 & Blue4 & ";" & Red6 & Green6 & Blue6 & ";" & Red8 & Green8 & Blue8 & ";}"
        Return ColorTable
    End Function
    Private Sub SetKeyWordColor(ByVal SouceRtb As RichTextBox, Optional ByRef ViewRtb As RichTextBox = Nothing)
        ' The header runs to the first paragraph's font size, e.g. "\viewkind4\uc1\pard\lang1041\f0\fs20"
        ' (its form differs by system and language). Only the text after it (Rtf4) is rewritten.
        Dim RtfHeader As String = Regex.Match(SouceRtb.Rtf, "\\pard.*?\\fs\d+").Value
        ' InStr is 1-based, so the -1 makes Rtf2 end exactly at the last character of the matched
        ' header.
        Dim Rtf2 As String = SouceRtb.Rtf.Substring(0, InStr(SouceRtb.Rtf, RtfHeader) + RtfHeader.Length - 1)
        Dim Rtf4 As String = SouceRtb.Rtf.Substring(Rtf2.Length)

        Dim Myline() As String = Split(Rtf2, vbCrLf)
        ' The colour table is placed directly after the first header line, ahead of the rest of
        ' the header.
        Dim SetRtf As String = Myline(0) & vbCrLf & Me.SetWordColor
        For i = 1 To Myline.Length - 1
            SetRtf = SetRtf & vbCrLf & Myline(i)
        Next
        ' A trailing "|" keeps AfterRegExString's alternatives separate from \\tab in the
        ' delimiter group. For example, "\s" becomes "\s|", giving the group
        ' "\s|\\tab|\\par\r?\n".
        If Me.AfterRegExString.EndsWith("|") = False Then
            Me.AfterRegExString = Me.AfterRegExString & "|"
        End If
        Dim debug As Boolean = False

        For Each kyeword1 As Class_Keyword In Me.KeyWords
            Dim Color As String = "\fc1"
            ' The first matching colour wins, so when two groups share a colour both are written
            ' with the lower \cf index.
            Select Case kyeword1.WordColor
                Case Me.WordColor1
                    Color = "\cf1"
                Case Me.WordColor2
                    Color = "\cf2"
                Case Me.WordColor3
                    Color = "\cf3"
                Case Me.WordColor4
                    Color = "\cf4"
            End Select
            ' Group 1 is BeforeRegExString plus one character, taken from a character class that
            ' excludes backslash, parentheses, 'c', 'f' and the digits 1 to 4. Group 2 is the
            ' keyword and group 3 the delimiter after it, and matching ignores case. Example: with
            ' After "\s" and keyword "select", " select \par" becomes " \cf1select \cf0 \par".
            Rtf4 = Regex.Replace(Rtf4, "(" & Me.BeforeRegExString & "[^(\\cf1)(\\cf2)(\\cf3)(\\cf4)])(" & kyeword1.KeyWordList & ")(" & Me.AfterRegExString & "\\tab|\\par\r?\n)", "$1" & Color & "$2$3\cf0 ", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Next

        ViewRtb.Rtf = SetRtf & Rtf4
        ' Where reading the RTF back changes the text (Mono adds a line and garbles non-ASCII), the
        ' plain text is put back without colours.
        If ViewRtb.Text <> SouceRtb.Text Then ViewRtb.Text = SouceRtb.Text
    End Sub

End Class
