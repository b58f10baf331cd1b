' Stand-in for the Microsoft Script Control (ProgId MSScriptControl.ScriptControl), which clsTBasic
' makes with CreateObject to evaluate 計算/calculation and call_if. Eval reads a VBScript expression:
' numbers, quoted strings, + - * / ^ &, parentheses, True/False and the comparisons = <> < > <= >=,
' which give True (-1) or False (0). An expression it can't read throws.
Imports System.Globalization
Imports System.Runtime.InteropServices

<ProgId("MSScriptControl.ScriptControl")>
Public Class ScriptControl
    ''' <summary>
    ''' Language is stored but never read, so Eval parses the same way whatever it holds; the real
    ''' control evaluates in the language named here.
    ''' </summary>
    Public Property Language As String

    Private text As String
    Private pos As Integer

    Public Function Eval(ByVal expression As String) As Object
        text = expression
        pos = 0
        Dim value As Object = Comparison()
        SkipSpaces()
        If pos < text.Length Then Throw New FormatException("Syntax error: " & text.Substring(pos))
        Return value
    End Function

    Private Function Comparison() As Object
        Dim left As Object = Additive()
        Do
            Dim op As String = ""
            SkipSpaces()
            For Each candidate As String In New String() {"<=", ">=", "<>", "=", "<", ">"}
                If String.CompareOrdinal(text, pos, candidate, 0, candidate.Length) = 0 Then
                    op = candidate
                    Exit For
                End If
            Next
            If op = "" Then Return left
            pos += op.Length
            Dim right As Object = Additive()
            Dim c As Integer
            If TypeOf left Is String AndAlso TypeOf right Is String Then
                c = Math.Sign(String.CompareOrdinal(CStr(left), CStr(right)))
            Else
                c = CDbl(left).CompareTo(CDbl(right))
            End If
            Select Case op
                Case "=" : left = (c = 0)
                Case "<>" : left = (c <> 0)
                Case "<" : left = (c < 0)
                Case ">" : left = (c > 0)
                Case "<=" : left = (c <= 0)
                Case Else : left = (c >= 0)
            End Select
        Loop
    End Function

    Private Function Additive() As Object
        Dim left As Object = Term()
        Do
            SkipSpaces()
            If pos >= text.Length Then Return left
            Dim op As Char = text(pos)
            If op <> "+"c AndAlso op <> "-"c AndAlso op <> "&"c Then Return left
            pos += 1
            Dim right As Object = Term()
            If op = "&"c OrElse (op = "+"c AndAlso TypeOf left Is String AndAlso TypeOf right Is String) Then
                left = CStr(left) & CStr(right)
            ElseIf op = "+"c Then
                left = CDbl(left) + CDbl(right)
            Else
                left = CDbl(left) - CDbl(right)
            End If
        Loop
    End Function

    Private Function Term() As Object
        Dim left As Object = Unary()
        Do
            SkipSpaces()
            If pos >= text.Length OrElse (text(pos) <> "*"c AndAlso text(pos) <> "/"c) Then Return left
            Dim op As Char = text(pos)
            pos += 1
            Dim right As Double = CDbl(Unary())
            ' Dividing by zero gives Infinity or NaN here, whereas VBScript raises a
            ' division-by-zero error.
            left = If(op = "*"c, CDbl(left) * right, CDbl(left) / right)
        Loop
    End Function

    ' Negation binds less tightly than ^, as in VBScript: -2^2 is -4.
    Private Function Unary() As Object
        SkipSpaces()
        If pos < text.Length AndAlso (text(pos) = "-"c OrElse text(pos) = "+"c) Then
            Dim negative As Boolean = text(pos) = "-"c
            pos += 1
            Dim value As Double = CDbl(Unary())
            Return If(negative, -value, value)
        End If
        Dim left As Object = Primary()
        Do
            SkipSpaces()
            If pos >= text.Length OrElse text(pos) <> "^"c Then Return left
            pos += 1
            SkipSpaces()
            Dim negative As Boolean = pos < text.Length AndAlso text(pos) = "-"c
            If negative Then pos += 1
            Dim right As Double = CDbl(Primary())
            left = CDbl(left) ^ If(negative, -right, right)
        Loop
    End Function

    Private Function Primary() As Object
        SkipSpaces()
        If pos >= text.Length Then Throw New FormatException("Expression expected")
        Dim start As Integer = pos
        If text(pos) = "("c Then
            pos += 1
            Dim value As Object = Comparison()
            SkipSpaces()
            If pos >= text.Length OrElse text(pos) <> ")"c Then Throw New FormatException("')' expected")
            pos += 1
            Return value
        ElseIf text(pos) = """"c Then
            Dim value As String = ""
            Do
                pos += 1
                If pos >= text.Length Then Throw New FormatException("Unterminated string")
                If text(pos) = """"c Then
                    If pos + 1 < text.Length AndAlso text(pos + 1) = """"c Then
                        pos += 1
                    Else
                        pos += 1
                        Return value
                    End If
                End If
                value &= text(pos)
            Loop
        ElseIf Char.IsDigit(text(pos)) OrElse text(pos) = "."c Then
            While pos < text.Length AndAlso (Char.IsDigit(text(pos)) OrElse text(pos) = "."c)
                pos += 1
            End While
            If pos < text.Length AndAlso (text(pos) = "E"c OrElse text(pos) = "e"c) Then
                pos += 1
                If pos < text.Length AndAlso (text(pos) = "+"c OrElse text(pos) = "-"c) Then pos += 1
                While pos < text.Length AndAlso Char.IsDigit(text(pos))
                    pos += 1
                End While
            End If
            ' Every number comes back as a Double, whereas VBScript gives Integer or Long for
            ' whole values such as 1+2.
            Return Double.Parse(text.Substring(start, pos - start), CultureInfo.InvariantCulture)
        End If
        ' Any name other than True or False throws, so built-in functions such as Len, which the
        ' real control evaluates, fail here.
        While pos < text.Length AndAlso Char.IsLetter(text(pos))
            pos += 1
        End While
        Select Case text.Substring(start, pos - start).ToLowerInvariant()
            Case "true" : Return True
            Case "false" : Return False
        End Select
        Throw New FormatException("Cannot read: " & text.Substring(start))
    End Function

    Private Sub SkipSpaces()
        While pos < text.Length AndAlso Char.IsWhiteSpace(text(pos))
            pos += 1
        End While
    End Sub
End Class
