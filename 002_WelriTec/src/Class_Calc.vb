''' <summary>
''' Evaluates arithmetic expressions typed as text. CheckCalcString screens the text: every run
''' between operator or bracket characters must be numeric. Calc then hands the text to ChangePol,
''' which rewrites it into a token array in reverse Polish order, and evaluates that array on a
''' stack. ChangePol removes minus and percent before splitting the text into tokens, so a token
''' such as "-3" reaches Calc as one negative number.
''' </summary>
Public Class Class_Calc


    Public Shared Function CheckCalcString(ByVal str As String) As Boolean
        Dim r As String = str

        ' 演算子を☆に置き換える
        Dim sgn = New String() {"+", "-", "*", "/", "(", ")", "^", "%", "√", "[", "{", "]", "}"}
        For Each s As String In sgn
            r = Replace(r, s, "☆")
        Next

        ' 演算子で分割 
        Dim fac = Split(r, "☆")

        ' Empty pieces come from adjacent operators or leading and trailing ones, such as "(" next
        ' to "-", so they are skipped; an empty input string therefore returns True.
        For Each f In fac
            If f.Length > 0 Then
                If Not IsNumeric(f) Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    Public Shared Function Calc(ByVal str As String) As String
        Try
            ' 逆ポーランドに変換
            Dim rpn = ChangePol(str)

            Dim numStack As Stack = New Stack
            ' Each numeric token, including a negative one such as "-3", is pushed; each operator
            ' pops its operands and pushes the result.
            For i As Integer = 0 To rpn.Length - 1
                If IsNumeric(rpn(i)) Then
                    numStack.Push(rpn(i))
                Else
                    ' The top of the stack is the right operand. √ is unary, so it takes only this
                    ' one value and skips the second pop.
                    Dim sec As Double = numStack.Pop
                    If rpn(i) = "√" Then
                        numStack.Push(Math.Sqrt(sec))
                        Continue For
                    End If
                    ' Stack items are Strings or Doubles and are converted implicitly; for "2 -3 4
                    ' * +" this gives 4*-3 = -12, then 2+-12 = -10.
                    Dim fri As Double = numStack.Pop
                    Select Case rpn(i)
                        Case "*"
                            numStack.Push(fri * sec)
                        Case "/"
                            numStack.Push(fri / sec)
                        Case "+"
                            numStack.Push(fri + sec)
                        Case "-"
                            numStack.Push(fri - sec)
                        Case "^"
                            numStack.Push(fri ^ sec)
                    End Select
                End If
            Next
            ' The last value left on the stack is the result, converted to String by the
            ' function's return type.
            Return numStack.Pop

        Catch ex As Exception
            ' Too few operands, a non-numeric token or any other exception lands here; the user is
            ' told and the caller gets Nothing.
            MsgBox("計算できない数式です。", MsgBoxStyle.Information)
            Return Nothing
        End Try

    End Function

    Public Shared Function ChangePol(ByVal str As String) As String()
        ' 逆ポーランド記法に変換する
        Dim target = str
        ' Square and curly brackets are folded into round ones, so all bracket kinds nest as plain
        ' parentheses.
        target = Replace(target, "{", "(")
        target = Replace(target, "}", ")")
        target = Replace(target, "[", "(")
        target = Replace(target, "]", ")")
        ' A minus before a bracket becomes multiplication by -1, so "2-(3)" becomes "2+-1*(3)".
        target = Replace(target, "-(", "+-1*(")

        ' Subtraction becomes addition of a negative number, so "-" never has to be an operator
        ' token; "2-3" becomes "2+-3".
        target = Replace(target, "-", "+-")
        ' "50%" becomes "50*0.01".
        target = Replace(target, "%", "*0.01")

        ' Undoes the "+" that the minus rewrite put after "*", "/" or "^": "2*-3" became "2*+-3"
        ' and is now "2*-3" again.
        target = Replace(target, "*+", "*")
        target = Replace(target, "/+", "/")
        target = Replace(target, "^+", "^")

        ' +は特別に扱わないので先に分割
        Dim parts = Split(target, "+")
        target = parts(0)
        For i = 1 To parts.Length - 1
            ' +-があったので
            If parts(i - 1).EndsWith("(") OrElse
                parts(i - 1) = "" Then
                ' A "+" with nothing on its left, at the start or after "(", gets a 0 in front:
                ' "-5+2" turns into "+-5+2", and rebuilding it gives "0+-5+2".
                target &= "0+" & parts(i)
            Else
                target &= "+" & parts(i)
            End If
        Next

        ' 出力リスト
        Dim output = New List(Of String)
        ' 積み込みスタック
        Dim opStack = New Stack()
        ' 演算子リスト
        Dim fourRulesArithmetic = New String() {"(", ")", "*", "/", "+", "^", "√"}

        ' 演算子の前後に区切りのカンマを入れる
        For Each op As String In fourRulesArithmetic
            ' Commas around each operator split the text into tokens; empty tokens between two
            ' operators are ignored below.
            target = Replace(target, op, "," & op & ",")
        Next
        Dim tokens() As String = Split(target, ",")

        ' 各文字で処理 
        For i As Integer = 0 To tokens.Length - 1

            Dim s As String = tokens(i)
            ' 空文字は無視
            If s = "" Then
                ' 何もしない

                ' 閉じ括弧が来た場合
            ElseIf s = ")" Then
                ' Moves operators to the output until the matching "(", which is discarded; an
                ' unmatched ")" empties the stack and throws.
                Dim top As String = opStack.Pop

                While top <> "("
                    output.Add(top)
                    top = opStack.Pop
                End While

                ' 加減乗除のいずれかが来た場合
            ElseIf fourRulesArithmetic.Contains(s) Then
                If opStack.Count > 0 Then
                    Dim flag As Boolean = True
                    While flag
                        ' Pops while the stacked operator has to be output before s; the first one
                        ' that does not is pushed back and ends the loop. "(" always falls to the
                        ' Else branch, so pops never pass an open bracket.
                        Dim top As String = opStack.Pop

                        ' +は他に比べて優先度が低いので特別に扱う必要がある
                        If s = "+" AndAlso (top = "/" Or
                                top = "*" Or
                                top = "^" Or
                                top = "√") Then
                            output.Add(top)
                            ' 優先度 * =  /
                        ElseIf s = "*" AndAlso (top = "/" Or
                            top = "^" Or
                                top = "√") Then
                            output.Add(top)
                            ' 優先度 /  <  ^，√
                        ElseIf s = "/" AndAlso (top = "/" Or top = "^" Or
                            top = "√") Then
                            output.Add(top)
                            ' 優先度 √ < ^
                        ElseIf s = "√" AndAlso top = "^" Then
                            output.Add(top)

                        Else
                            opStack.Push(top)
                            flag = False
                        End If

                        If opStack.Count = 0 Then
                            Exit While
                        End If

                    End While
                End If
                ' Every operator and "(" is pushed once the loop is done.
                opStack.Push(s)

            Else
                output.Add(s)
            End If

        Next

        ' Operators still stacked at the end go to the output, the most recently pushed first.
        While (opStack.Count <> 0)
            output.Add(opStack.Pop)
        End While

        Return output.ToArray
    End Function


End Class
