' Stands in for the COM object MSScriptControl.ScriptControl (the VBScript engine), which can't be
' had under Mono. Only the members Utility.TVBScriptImple calls, running the part of VBScript that
' the program's scripts and the stored formulas use: assignments (also to array elements), Dim and
' ReDim [Preserve] of one name or one-dimensional array, Const, If (block and one-line forms),
' For ... To ... Step ... Next, Do [While|Until] ... Loop [While|Until], comments (' and Rem),
' ":" and line continuation " _"; operators ^ - (sign) * / \ Mod + - & = <> < > <= >= Not And Or
' Xor; literals: numbers (1, 1.5, .5, 1E-05), "strings" ("" escapes a quote), True, False, Empty;
' one-argument functions Abs Sqr Int Fix Round Sgn Exp Log Sin Cos Tan Atn CDbl CInt CLng CSng
' CStr CBool Len UCase LCase Trim IsEmpty IsNumeric. Names are case-insensitive; a name never
' assigned is Empty (Eval gives Nothing). Errors throw an Exception naming the line.
Namespace Global.MSScriptControl
  <System.Runtime.InteropServices.ProgId("MSScriptControl.ScriptControl")>
  Public Class ScriptControl
    Public Property Language As String
    Private ReadOnly Vars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private Toks As List(Of Tok)
    Private P As Integer

    ' K: "n" number, "s" string, "i" name or keyword, "o" operator (vbLf ends a line), "e" end.
    Private Class Tok
      Public K As Char, V As Object, Line As Integer
    End Class

    ' Operator levels, loosest first; levels 3 (Not) and 10 (sign) are prefix operators.
    Private Shared ReadOnly Levels As String()() = {New String() {"Xor"}, New String() {"Or"}, New String() {"And"},
      New String() {"Not"}, New String() {"=", "<>", "<=", ">=", "<", ">"}, New String() {"&"}, New String() {"+", "-"},
      New String() {"Mod"}, New String() {"\"}, New String() {"*", "/"}, New String() {"-", "+"}, New String() {"^"}}
    Private Shared ReadOnly Lexer As New System.Text.RegularExpressions.Regex(
      "\G(?:[ \t]+|_[ \t]*(?:\r\n?|\n)|(?:'|rem\b)[^\r\n]*|(?<n>(?:\d+\.?\d*|\.\d+)(?:e[-+]?\d+)?)|" &
      "(?<o>\r\n?|\n|<>|<=|>=|[-=<>+*/\\^&():.])|(?<s>""(?:[^""]|"""")*"")|(?<i>\p{L}[\p{L}\d_]*))",
      System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    Private Shared ReadOnly Inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

    Public Sub Reset()
      Vars.Clear()
    End Sub

    Public Sub ExecuteStatement(Statement As String)
      Run(Statement, False)
    End Sub

    Public Function Eval(Expression As String) As Object
      Return Run(Expression, True)
    End Function

    Private Function Run(Source As String, IsExpression As Boolean) As Object
      Toks = Scan(Source)
      P = 0
      Run = Nothing
      Try
        If IsExpression Then Run = Expr(True) : Accept(vbLf) Else Block(True)
        If Cur.K <> "e"c Then Throw New Exception("Expected end of script" & Found())
      Catch ex As Exception
        Throw New Exception("VBScript error in line " & Cur.Line & ": " & ex.Message, ex)
      End Try
    End Function

    Private Function Scan(S As String) As List(Of Tok)
      Dim L As New List(Of Tok), I As Integer = 0, Line As Integer = 1
      Do While I < S.Length
        Dim M = Lexer.Match(S, I)
        If Not M.Success Then Throw New Exception("VBScript error in line " & Line & ": Invalid character '" & S(I) & "'")
        If M.Groups("o").Success Then
          L.Add(New Tok With {.K = "o"c, .V = If(M.Value.StartsWith(vbCr), vbLf, M.Value), .Line = Line})
        ElseIf M.Groups("n").Success Then
          Dim N As Integer
          L.Add(New Tok With {.K = "n"c, .Line = Line,
            .V = If(Integer.TryParse(M.Value, N), CObj(N), Double.Parse(M.Value, Inv))})
        ElseIf M.Groups("s").Success Then
          L.Add(New Tok With {.K = "s"c, .V = M.Value.Substring(1, M.Length - 2).Replace("""""", """"), .Line = Line})
        ElseIf M.Groups("i").Success Then
          L.Add(New Tok With {.K = "i"c, .V = M.Value, .Line = Line})
        End If
        If M.Value.EndsWith(vbCr) OrElse M.Value.EndsWith(vbLf) Then Line += 1
        I += M.Length
      Loop
      L.Add(New Tok With {.K = "o"c, .V = vbLf, .Line = Line})
      L.Add(New Tok With {.K = "e"c, .V = "end of script", .Line = Line})
      Return L
    End Function

    Private Function Cur() As Tok
      Return Toks(P)
    End Function

    Private Function Found() As String
      Return " but found " & If(IsWord(vbLf), "end of line", "'" & Cur.V & "'")
    End Function

    Private Function IsWord(S As String) As Boolean
      Return (Cur.K = "o"c OrElse Cur.K = "i"c) AndAlso String.Equals(Cur.V, S, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function Accept(S As String) As Boolean
      If IsWord(S) Then P += 1 : Return True
      Return False
    End Function

    Private Sub Expect(S As String)
      If Not Accept(S) Then Throw New Exception("Expected '" & S & "'" & Found())
    End Sub

    Private Function Name() As String
      If Cur.K <> "i"c Then Throw New Exception("Expected a name" & Found())
      P += 1
      Return Toks(P - 1).V
    End Function

    Private Function GetVar(N As String) As Object
      Dim V As Object = Nothing
      Vars.TryGetValue(N, V)
      Return V
    End Function

    ' Statements up to the end of the script or a word that closes an enclosing If, For or Do.
    ' When Run is False they are only parsed (a branch or loop not taken).
    Private Sub Block(Run As Boolean)
      Do
        Do While Accept(vbLf) OrElse Accept(":") : Loop
        For Each W In {"ElseIf", "Else", "End", "Next", "Loop"}
          If IsWord(W) Then Exit Sub
        Next
        If Cur.K = "e"c Then Exit Sub
        Statement(Run)
        If Not (IsWord(vbLf) OrElse IsWord(":")) Then Throw New Exception("Expected end of statement" & Found())
      Loop
    End Sub

    Private Sub Statement(Run As Boolean)
      If Accept("If") Then
        Dim Cond As Boolean = Truth(Expr(Run))
        Expect("Then")
        If IsWord(vbLf) Then
          Dim Done As Boolean = Not Run
          Block(Not Done AndAlso Cond)
          Done = Done OrElse Cond
          Do While Accept("ElseIf")
            Cond = Truth(Expr(Not Done))
            Expect("Then")
            Block(Not Done AndAlso Cond)
            Done = Done OrElse Cond
          Loop
          If Accept("Else") Then Block(Not Done)
          Expect("End") : Expect("If")
        Else
          Do : Statement(Run AndAlso Cond) : Loop While Accept(":")
          If Accept("Else") Then
            Do : Statement(Run AndAlso Not Cond) : Loop While Accept(":")
          End If
        End If
      ElseIf Accept("For") Then
        Dim N = Name()
        Expect("=")
        Dim First = Expr(Run)
        Expect("To")
        Dim Last = Num(Expr(Run)), StepBy As Object = 1
        If Accept("Step") Then StepBy = Expr(Run)
        If Run Then Vars(N) = First
        Dim Body = P
        Do
          P = Body
          Dim Go = Run AndAlso If(Num(StepBy) < 0, Num(Vars(N)) >= Last, Num(Vars(N)) <= Last)
          Block(Go)
          Expect("Next")
          If IsWord(N) Then P += 1
          If Not Go Then Exit Do
          Vars(N) = Binary("+", Vars(N), StepBy)
        Loop
      ElseIf Accept("Do") Then
        Dim Body = P
        Do
          P = Body
          Dim Go = LoopTest(Run) AndAlso Run
          Block(Go)
          Expect("Loop")
          If Not (LoopTest(Go) AndAlso Go) Then Exit Do
        Loop
      ElseIf Accept("Dim") OrElse Accept("ReDim") Then
        Dim Keep = Accept("Preserve"), N = Name()
        If Accept("(") Then
          Dim Size = If(IsWord(")"), -1, CInt(Num(Expr(Run))))
          Expect(")")
          If Run Then
            Dim A(Size) As Object, Old = TryCast(GetVar(N), Object())
            If Keep AndAlso Old IsNot Nothing Then Array.Copy(Old, A, Math.Min(Old.Length, A.Length))
            Vars(N) = A
          End If
        End If
      ElseIf Accept("Const") Then
        Dim N = Name()
        Expect("=")
        Dim V = Expr(Run)
        If Run Then Vars(N) = V
      Else
        Dim N = Name(), Index As Object = Nothing, HasIndex = Accept("(")
        If HasIndex Then Index = Expr(Run) : Expect(")")
        Expect("=")
        Dim V = Expr(Run)
        If Run AndAlso HasIndex Then
          Dim I As Integer, A = Slot(N, Index, I)
          A(I) = V
        ElseIf Run Then
          Vars(N) = V
        End If
      End If
    End Sub

    ' An optional While/Until condition of Do or Loop; True when the loop goes on.
    Private Function LoopTest(Run As Boolean) As Boolean
      If Accept("While") Then Return Truth(Expr(Run))
      If Accept("Until") Then Return Not Truth(Expr(Run))
      Return True
    End Function

    ' The array named N and the checked index Arg into it (in I).
    Private Function Slot(N As String, Arg As Object, ByRef I As Integer) As Object()
      Slot = TryCast(GetVar(N), Object())
      I = CInt(Num(Arg))
      If Slot Is Nothing OrElse I < 0 OrElse I >= Slot.Length Then Throw New Exception("Subscript out of range: " & N & "(" & I & ")")
    End Function

    ' Parses (and, when Run, evaluates) the expression at operator level L and tighter.
    Private Function Expr(Run As Boolean, Optional L As Integer = 0) As Object
      If L = Levels.Length Then Return Primary(Run)
      If L = 3 OrElse L = 10 Then
        Dim Sign = Match(L)
        If Sign Is Nothing Then Return Expr(Run, L + 1)
        Dim X = Expr(Run, L)
        If Not Run Then Return Nothing
        Return If(Sign = "Not", Binary("Xor", X, True), Binary(Sign, 0, X))
      End If
      Dim Left = Expr(Run, L + 1)
      Do
        Dim Op = Match(L)
        If Op Is Nothing Then Return Left
        Dim Right = Expr(Run, If(L = 11 AndAlso IsWord("-"), 10, L + 1))
        If Run Then Left = Binary(Op, Left, Right)
      Loop
    End Function

    ' Takes an operator of level L at the current token; Nothing if there is none.
    Private Function Match(L As Integer) As String
      For Each S In Levels(L)
        If Accept(S) Then Return S
      Next
      Return Nothing
    End Function

    Private Function Primary(Run As Boolean) As Object
      Dim T = Cur()
      P += 1
      If T.K = "n"c OrElse T.K = "s"c Then Return T.V
      If T.K = "o"c AndAlso T.V = "(" Then
        Dim X = Expr(Run)
        Expect(")")
        Return X
      End If
      If T.K = "i"c Then
        Select Case LCase(T.V)
          Case "true" : Return True
          Case "false" : Return False
          Case "empty" : Return Nothing
        End Select
        If Not Accept("(") Then Return If(Run, GetVar(T.V), Nothing)
        Dim Arg = Expr(Run)
        Expect(")")
        If Not Run Then Return Nothing
        If TypeOf GetVar(T.V) Is Object() Then
          Dim I As Integer, A = Slot(T.V, Arg, I)
          Return A(I)
        End If
        Return CallFunction(T.V, Arg)
      End If
      P -= 1
      Throw New Exception("Expected an expression" & Found())
    End Function

    Private Function CallFunction(N As String, X As Object) As Object
      Select Case LCase(N)
        Case "abs" : Return Math.Abs(Num(X))
        Case "sqr"
          If Num(X) < 0 Then Throw New Exception("Invalid procedure call: Sqr(" & Str(X) & ")")
          Return Math.Sqrt(Num(X))
        Case "int" : Return Math.Floor(Num(X))
        Case "fix" : Return Math.Truncate(Num(X))
        Case "round" : Return Math.Round(Num(X))
        Case "sgn" : Return Math.Sign(Num(X))
        Case "exp" : Return Math.Exp(Num(X))
        Case "log"
          If Num(X) <= 0 Then Throw New Exception("Invalid procedure call: Log(" & Str(X) & ")")
          Return Math.Log(Num(X))
        Case "sin" : Return Math.Sin(Num(X))
        Case "cos" : Return Math.Cos(Num(X))
        Case "tan" : Return Math.Tan(Num(X))
        Case "atn" : Return Math.Atan(Num(X))
        Case "cdbl" : Return Num(X)
        Case "cint", "clng" : Return CInt(Num(X))
        Case "csng" : Return CSng(Num(X))
        Case "cstr" : Return Str(X)
        Case "cbool" : Return Truth(X)
        Case "len" : Return Str(X).Length
        Case "ucase" : Return Str(X).ToUpperInvariant()
        Case "lcase" : Return Str(X).ToLowerInvariant()
        Case "trim" : Return Str(X).Trim(" "c)
        Case "isempty" : Return X Is Nothing
        Case "isnumeric" : Return Not TypeOf X Is Object() AndAlso (Not TypeOf X Is String OrElse IsNum(X))
      End Select
      Throw New Exception("Unknown function or array '" & N & "'")
    End Function

    Private Function Binary(Op As String, X As Object, Y As Object) As Object
      Select Case Op
        Case "&" : Return Str(X) & Str(Y)
        Case "=" : Return Compare(X, Y) = 0
        Case "<>" : Return Compare(X, Y) <> 0
        Case "<" : Return Compare(X, Y) < 0
        Case ">" : Return Compare(X, Y) > 0
        Case "<=" : Return Compare(X, Y) <= 0
        Case ">=" : Return Compare(X, Y) >= 0
        Case "/"
          If Num(Y) = 0 Then Throw New Exception("Division by zero")
          Return Num(X) / Num(Y)
        Case "^" : Return Math.Pow(Num(X), Num(Y))
        Case "\", "Mod"
          Dim A = CLng(Num(X)), B = CLng(Num(Y))
          If B = 0 Then Throw New Exception("Division by zero")
          Return Small(If(Op = "\", A \ B, A Mod B))
        Case "And", "Or", "Xor"
          If TypeOf X Is Boolean AndAlso TypeOf Y Is Boolean Then
            Return If(Op = "And", X And Y, If(Op = "Or", X Or Y, X Xor Y))
          End If
          Dim A = CLng(Num(X)), B = CLng(Num(Y))
          Return Small(If(Op = "And", A And B, If(Op = "Or", A Or B, A Xor B)))
      End Select
      ' + - *: whole numbers stay whole while they fit; + joins two strings.
      If Op = "+" AndAlso TypeOf X Is String AndAlso TypeOf Y Is String Then Return X & Y
      If IsWhole(X) AndAlso IsWhole(Y) Then
        Dim A = CLng(Num(X)), B = CLng(Num(Y))
        Return Small(If(Op = "+", A + B, If(Op = "-", A - B, A * B)))
      End If
      Return If(Op = "+", Num(X) + Num(Y), If(Op = "-", Num(X) - Num(Y), Num(X) * Num(Y)))
    End Function

    Private Shared Function IsWhole(X As Object) As Boolean
      Return X Is Nothing OrElse TypeOf X Is Integer OrElse TypeOf X Is Boolean
    End Function

    Private Shared Function Small(X As Long) As Object
      If X >= Integer.MinValue AndAlso X <= Integer.MaxValue Then Return CInt(X)
      Return CDbl(X)
    End Function

    ' Two strings compare as text; a string that is not a number is greater than any number.
    Private Shared Function Compare(X As Object, Y As Object) As Integer
      If TypeOf X Is String AndAlso TypeOf Y Is String Then Return Math.Sign(String.CompareOrdinal(X, Y))
      If TypeOf X Is String AndAlso Not IsNum(X) Then Return 1
      If TypeOf Y Is String AndAlso Not IsNum(Y) Then Return -1
      Return Num(X).CompareTo(Num(Y))
    End Function

    Private Shared Function IsNum(S As String) As Boolean
      Return Double.TryParse(S, System.Globalization.NumberStyles.Float, Inv, Nothing)
    End Function

    Private Shared Function Num(X As Object) As Double
      If X Is Nothing Then Return 0
      If TypeOf X Is Boolean Then Return If(X, -1, 0)
      If TypeOf X Is String AndAlso IsNum(X) Then Return Double.Parse(X, System.Globalization.NumberStyles.Float, Inv)
      If TypeOf X Is String OrElse TypeOf X Is Object() Then Throw New Exception("Type mismatch: " & If(TypeOf X Is String, """" & X & """", "array"))
      Return Convert.ToDouble(X)
    End Function

    Private Shared Function Truth(X As Object) As Boolean
      If TypeOf X Is Boolean Then Return X
      If TypeOf X Is String AndAlso Not IsNum(X) Then Return CBool(X)
      Return Num(X) <> 0
    End Function

    Private Shared Function Str(X As Object) As String
      If X Is Nothing Then Return ""
      If TypeOf X Is Double Then Return CDbl(X).ToString("G15", Inv)
      Return Convert.ToString(X, Inv)
    End Function
  End Class
End Namespace
