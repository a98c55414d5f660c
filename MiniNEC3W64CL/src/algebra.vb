Option Explicit On
Module algebra
    ''' <summary>
    ''' Thrown by RaiseError for every parse and evaluation failure in this module, so callers can
    ''' catch this one type.
    ''' </summary>
    Public Class myexception
        Inherits Exception
        Friend Sub New(ByVal str As String)
            MyBase.New(str)
        End Sub
    End Class

    ''' <summary>
    ''' One named value, used in both the user table myvars and the system table sysvars.
    ''' </summary>
    Public Structure variableitem
        Public Symbol As String
        Public Value As Double
    End Structure
    ''' <summary>
    ''' User-defined variables. Only the first mynumvars entries are live, and the array is kept one
    ''' slot longer than that count.
    ''' </summary>
    Public myvars() As variableitem
    Public mynumvars As Integer = 0
    ''' <summary>
    ''' Intermediate results named _S0, _S1 and so on. Entries pile up across evaluations until
    ''' ClearSVar or initdef resets them.
    ''' </summary>
    Public sysvars() As variableitem
    Public numsysvars As Integer = 0
    ''' <summary>
    ''' Default separators for parsestring: space, comma and tab.
    ''' </summary>
    Public mydelims As String = " ," & vbTab
    ''' <summary>
    ''' GetVal divides by this every length it gets from a length unit or from the # prefix.
    ''' </summary>
    Public scalefactor As Double = 1.0
    ''' <summary>
    ''' Used only by the w unit in GetVal. At this default, 1w yields 1 before the scalefactor
    ''' division.
    ''' </summary>
    Public FrefM As Double = 299.792458 'Reference frequency (MHz)

    ''' <summary>
    ''' Always throws, so code after a call never runs. When an inner exception is given, its
    ''' message is appended after a period.
    ''' </summary>
    Private Sub RaiseError(ByVal msg As String, Optional ByVal ex As Exception = Nothing)
        If TypeOf ex Is myexception Then
            msg = msg & ". " & ex.Message
        ElseIf Not ex Is Nothing Then
            msg = msg & ". " & ex.Message
        End If
        Throw New myexception(msg)
    End Sub

    ''' <summary>
    ''' If Sym already exists, only its value is updated; otherwise it is appended. Matching is
    ''' exact and case-sensitive through FindVar, so redefining a name keeps a single entry.
    ''' </summary>
    Sub AddVar(ByVal Sym As String, ByVal val As Double)
        Dim v As Integer = FindVar(Sym)
        If v = -1 Then
            mynumvars += 1
            ' Resizing to the new count leaves one spare slot beyond the live entries, the same
            ' shape ClearVar leaves.
            ReDim Preserve myvars(mynumvars)
            myvars(mynumvars - 1).Symbol = Sym
            myvars(mynumvars - 1).Value = val
        Else
            myvars(v).Value = val
        End If

    End Sub

    ''' <summary>
    ''' Leaves a one-element array, so myvars exists after clearing; lookups go by the live count,
    ''' not the array length.
    ''' </summary>
    Sub ClearVar()
        mynumvars = 0
        ReDim myvars(mynumvars)
    End Sub
    ''' <summary>
    ''' Appends without checking for an existing name, and lookups return the first match. The names
    ''' reducestr builds include the current count, so they do not repeat until the table is
    ''' cleared.
    ''' </summary>
    Sub AddSVar(ByVal Sym As String, ByVal val As Double)
        numsysvars += 1
        ReDim Preserve sysvars(numsysvars)
        sysvars(numsysvars - 1).Symbol = Sym
        sysvars(numsysvars - 1).Value = val

    End Sub

    Sub ClearSVar()
        numsysvars = 0
        ReDim sysvars(numsysvars)
    End Sub
    ''' <summary>
    ''' Resets both tables and the conversion settings. Clearing sysvars also restarts the _S
    ''' numbering at _S0.
    ''' </summary>
    Sub initdef(ByVal scale As Double, ByVal f As Double)
        ClearSVar()
        ClearVar()
        scalefactor = scale
        FrefM = f
    End Sub

    ''' <summary>
    ''' Puts spaces around operators so parsestring can split an expression into tokens; "2*x-1"
    ''' becomes "2 * x - 1". Parentheses, commas and dots pass through untouched, so Eval has to
    ''' remove brackets itself.
    ''' </summary>
    Private Function SpaceIt(ByVal stin As String) As String
        Dim j As Integer
        Dim temp As String
        temp = ""
        For j = 0 To Len(stin) - 1
            Select Case stin(j)
                Case "+"c, "-"c
                    ' Integer used as a Boolean: true at every position after the first. A sign
                    ' right after the e or E of a number stays attached so an exponent like 1.5e-3
                    ' remains one token; after a name ending in e, as in phase-1, it is an operator.
                    If j Then
                        If Text.RegularExpressions.Regex.IsMatch(stin.Substring(0, j), "(^|[^\w.])[\d.]+[eE]$") Then
                            temp = temp & stin(j)
                        Else
                            temp = temp & " " & stin(j) & " "
                        End If
                    Else
                        ' A leading sign gets a space only after it, so "-5" becomes "- 5", which
                        ' reducestr later treats as a unary minus.
                        temp = temp & stin(j) & " "
                    End If
                Case "*"c, "/"c, "^"c
                    temp = temp & " " & stin(j) & " "
                Case ","c, "."c
                    temp = temp & stin(j)
                Case Else
                    temp = temp & stin(j)
            End Select
        Next
        Return (temp)
    End Function
    Function parsestring(ByRef instring As String) As String()
        Return parsestring(instring, mydelims)
    End Function

    ''' <summary>
    ''' Splits on any character in dels and drops empty pieces, so a run of separators counts as
    ''' one. A string made only of separators gives an empty array.
    ''' </summary>
    Function parsestring(ByRef instring As String, ByVal dels As String) As String()
        Dim spar() As Char

        spar = dels.ToCharArray
        Return instring.Split(spar, StringSplitOptions.RemoveEmptyEntries)

    End Function

    ''' <summary>
    ''' Trims the line, then cuts it at the first of ; { ! or '. For "10' ; note" the apostrophe
    ''' follows a digit, so it is read as feet and the line is cut at the semicolon instead, giving
    ''' "10'".
    ''' </summary>
    Function StripComment(ByVal stin As String) As String
        Dim j As Integer
        Dim cchr As Char()
        cchr = ";{!'".ToCharArray
        stin = stin.Trim

        If stin = "" Then
            Return ""
        End If
        j = stin.IndexOfAny(cchr)    'Look for comment Char
        Select Case j
            Case -1
                'no comment
                Return stin

            ' Select Case takes the first matching case, so a one-character line that is a comment
            ' character returns "" here and never reaches the last-symbol case.
            Case 0
                'line is a comment
                Return ""
            ' An apostrophe in the very last position is not treated as a comment, so a trailing
            ' unit like 10' survives; any other comment character there ends the text.
            Case Len(stin) - 1
                'last symbol
                If stin(j) = "'"c Then Return stin
                Return stin.Substring(0, j)
            Case Else
                ' j is at least 1 here, so stin(j - 1) exists. Only an apostrophe right after a
                ' digit is kept; in "len' x" the apostrophe still starts a comment.
                If stin(j) = "'"c Then
                    If IsNumeric(stin(j - 1)) Then
                        Return StripComment(stin, ";{!")
                    End If
                End If
                Return stin.Substring(0, j)
        End Select

    End Function

    ''' <summary>
    ''' Counterpart of StripComment: returns the text after the comment character of the trimmed
    ''' line, or "" when there is none. A comment character in the last position also yields "".
    ''' </summary>
    Function GetComment(ByVal stin As String) As String
        Dim j As Integer
        Dim cchr As Char()
        cchr = ";{!'".ToCharArray
        stin = stin.Trim

        If stin = "" Then
            Return ""
        End If
        j = stin.IndexOfAny(cchr)    'Look for comment Char
        Select Case j
            Case -1
                'no comment
                Return ""

            Case 0
                'line is a comment
                Return stin.Substring(1)
            Case Len(stin) - 1
                'last symbol
                Return ""
            Case Else
                ' This is the feet apostrophe, not a comment: as in StripComment, the comment
                ' text, if any, follows the first ; { or !.
                If stin(j) = "'"c Then
                    If IsNumeric(stin(j - 1)) Then
                        j = stin.IndexOfAny(";{!".ToCharArray)
                        Return If(j = -1 Or j = Len(stin) - 1, "", stin.Substring(j + 1))
                    End If
                End If
                Return stin.Substring(j + 1)
        End Select

    End Function

    ''' <summary>
    ''' Applies the same cutting rules as StripComment, but with a caller-chosen set of comment
    ''' characters and no apostrophe-after-digit exception. The apostrophe check below applies only
    ''' when ComStr contains an apostrophe.
    ''' </summary>
    Function StripComment(ByVal stin As String, ByVal ComStr As String) As String
        Dim j As Integer
        Dim cchr As Char()
        cchr = ComStr.ToCharArray
        stin = stin.Trim

        If stin = "" Then
            Return ""
        End If
        j = stin.IndexOfAny(cchr)    'Look for comment Char
        Select Case j
            Case -1
                'no comment
                Return stin

            Case 0
                'line is a comment
                Return ""
            Case Len(stin) - 1
                'last symbol
                If stin(j) = "'"c Then Return stin
                Return stin.Substring(0, j)
            Case Else
                Return stin.Substring(0, j)
        End Select

    End Function

    ''' <summary>
    ''' A line counts as a definition when it holds "=" and the text left of the first "=" splits
    ''' into a single token. So "x = 5" qualifies but "a b = 5" does not. getLHS cannot raise here
    ''' because "=" has already been found.
    ''' </summary>
    Function isDefine(ByVal stin As String) As Boolean
        Dim j As Integer
        Dim s As String
        j = stin.IndexOf("=")
        If j = -1 Then
            Return False
        Else
            s = getLHS(stin)
            If UBound(parsestring(s)) > 0 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the trimmed text before the first "=", and raises when there is none.
    ''' </summary>
    Function getLHS(ByVal stin As String) As String
        Dim j As Integer
        j = stin.IndexOf("=")
        If j = -1 Then
            getLHS = ""
            RaiseError("Bad Define")
        Else
            Return stin.Substring(0, j).Trim
        End If
    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first "=". It raises when there is no "=" or when "=" is
    ''' the final character.
    ''' </summary>
    Function getRHS(ByVal stin As String) As String
        Dim j As Integer
        j = stin.IndexOf("=")
        If j = -1 Or j = (Len(stin) - 1) Then
            getRHS = ""
            RaiseError("Bad Define")
        Else
            Return stin.Substring(j + 1).Trim
        End If
    End Function

    ''' <summary>
    ''' Searches the live user entries for an exact, case-sensitive match, and the first match wins.
    ''' A missing name raises rather than returning 0.
    ''' </summary>
    Function GetVarVal(ByVal stin As String) As Double
        Dim j As Integer
        Dim res As Boolean
        res = False
        GetVarVal = 0.0
        For j = 0 To mynumvars - 1
            If stin = myvars(j).Symbol Then
                GetVarVal = myvars(j).Value
                res = True
                Exit For
            End If
        Next
        If Not res Then
            RaiseError("Bad User Defined Variable")
        End If
    End Function

    Function isVar(ByVal stin As String) As Boolean
        Dim j As Integer
        isVar = False
        For j = 0 To mynumvars - 1
            If stin = myvars(j).Symbol Then
                isVar = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the index of the first matching user variable, or -1. AddVar relies on -1 to decide
    ''' to append.
    ''' </summary>
    Function FindVar(ByVal stin As String) As Integer
        Dim j As Integer
        FindVar = -1
        For j = 0 To mynumvars - 1
            If stin = myvars(j).Symbol Then
                FindVar = j
                Exit For
            End If
        Next
    End Function
    Function isSVar(ByVal stin As String) As Boolean
        Dim j As Integer
        isSVar = False
        For j = 0 To numsysvars - 1
            If stin = sysvars(j).Symbol Then
                isSVar = True
                Exit For
            End If
        Next

    End Function
    Function IsOp(ByVal stin As String) As Boolean
        Select Case stin
            Case "-", "+", "*", "/", "^"
                IsOp = True
            Case Else
                IsOp = False
        End Select

    End Function

    ''' <summary>
    ''' Matching is case-insensitive.
    ''' </summary>
    Function IsFn(ByVal stin As String) As Boolean
        Select Case stin.ToLower
            Case "cos", "sin", "sqr"
                IsFn = True
            Case Else
                IsFn = False
        End Select

    End Function

    ''' <summary>
    ''' Same search as GetVarVal but over the system table; the _S names made by reducestr resolve
    ''' here.
    ''' </summary>
    Function GetSVarVal(ByVal stin As String) As Double
        Dim j As Integer
        Dim res As Boolean
        res = False
        GetSVarVal = 0.0
        For j = 0 To numsysvars - 1
            If stin = sysvars(j).Symbol Then
                GetSVarVal = sysvars(j).Value
                res = True
                Exit For
            End If
        Next
        If Not res Then
            RaiseError("Bad System Variable")
        End If
    End Function

    ''' <summary>
    ''' A single token is looked up as a user variable first, then as a system variable, then read
    ''' as a literal with units, so a user name shadows a system one. Anything that splits into more
    ''' than one token, such as "- 3" made from "-3", goes to Eval.
    ''' </summary>
    Function convnum(ByVal stin As String) As Double
        Dim tstr As String
        Dim tarray() As String
        tstr = SpaceIt(stin)
        tarray = parsestring(tstr)
        If UBound(tarray) = 0 Then
            If isVar(tarray(0)) Then
                Return GetVarVal(tarray(0))
            ElseIf isSVar(tarray(0)) Then
                Return GetSVarVal(tarray(0))
            Else
                Return GetVal(tarray(0))
            End If
        Else
            Return Eval(stin)
        End If

    End Function

    ''' <summary>
    ''' Reads a number with an optional unit suffix, which starts after the last digit or dot:
    ''' "12ft" splits into "12" and "ft", "2.5mm" into "2.5" and "mm". Length units are converted
    ''' and then divided by scalefactor. Capacitance and inductance suffixes are only multiplied,
    ''' and an unknown suffix leaves the plain number.
    ''' </summary>
    Function GetVal(ByVal stin As String) As Double
        Dim nstart As Integer
        Dim slen As Integer
        Dim tchar As String
        ' A leading # sends the rest of the string, as a number, through this fixed formula, and
        ' the result is also divided by scalefactor.
        If stin.Substring(0, 1) = "#" Then
            GetVal = 0.0001278 * 92 ^ ((36 - CDbl(stin.Substring(1))) / 39) / scalefactor
        Else
            nstart = Len(stin)
            slen = Len(stin)
            For j = slen - 1 To 0 Step -1
                tchar = stin.Substring(j, 1)
                If (tchar >= "0" AndAlso tchar <= "9") OrElse tchar = "." Then
                    nstart = j + 1
                    Exit For
                End If
            Next

            ' No suffix follows the last digit or dot, so Val reads the whole string.
            If nstart = slen Then      'No units
                Return Val(stin)
            End If
            ' Suffix matching is case-insensitive.
            Select Case stin.Substring(nstart).ToLower
                Case "'", "ft"  'feet
                    ' Feet become inches first, so 10ft gives 120 / 39.37 before the scalefactor
                    ' division, the same path as the inch case.
                    GetVal = 12 * Val(stin.Substring(0, nstart)) / 39.37   'twelve inches per foot
                    GetVal /= scalefactor
                Case "in", """"
                    GetVal = Val(stin.Substring(0, nstart)) / 39.37
                    GetVal /= scalefactor
                Case "m"
                    GetVal = Val(stin.Substring(0, nstart))
                    GetVal /= scalefactor
                Case "cm"
                    GetVal = Val(stin.Substring(0, nstart)) / 100
                    GetVal /= scalefactor
                Case "mm"
                    GetVal = Val(stin.Substring(0, nstart)) / 1000
                    GetVal /= scalefactor
                Case "w"
                    ' Multiplies by 299.792458 / FrefM. With FrefM at 149.896229, 1w gives 2
                    ' before the scalefactor division.
                    GetVal = 299.792458 * Val(stin.Substring(0, nstart)) / FrefM
                    GetVal /= scalefactor
                ' Electrical units are not divided by scalefactor.
                Case "pf"
                    GetVal = Val(stin.Substring(0, nstart)) * 0.000000000001
                Case "nf", "nh"
                    GetVal = Val(stin.Substring(0, nstart)) * 0.000000001
                Case "uf", "uh"
                    GetVal = Val(stin.Substring(0, nstart)) * 0.000001
                Case Else
                    GetVal = Val(stin.Substring(0, nstart))
            End Select
        End If
    End Function

    ''' <summary>
    ''' Returns the first index whose lowercased token equals target, or -1. Target must already be
    ''' lower case to match.
    ''' </summary>
    Function FindIdx(ByVal parray() As String, ByVal target As String) As Integer
        Dim j As Integer
        FindIdx = -1
        For j = 0 To UBound(parray)
            If parray(j).ToLower = target Then
                FindIdx = j
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Matches either target, so whichever of the two is leftmost wins. This gives left-to-right
    ''' order for * with / and for + with -.
    ''' </summary>
    Function FindIdx(ByVal parray() As String, ByVal target1 As String, target2 As String) As Integer
        Dim j As Integer
        FindIdx = -1
        For j = 0 To UBound(parray)
            If parray(j).ToLower = target1 Or parray(j).ToLower = target2 Then
                FindIdx = j
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Replaces pin(Fp) through pin(Tp) with the single token Ip, shrinking the array by Tp - Fp.
    ''' For [2, *, 3, +, 4] with Fp 0, Tp 2 and Ip "_S0", the result is [_S0, +, 4].
    ''' </summary>
    Sub ReplaceParams(ByRef pin() As String, ByVal Fp As Integer, ByVal Tp As Integer, ByVal Ip As String)
        Dim iidx As Integer
        Dim oidx As Integer
        Dim tidx As Integer
        Dim temparr() As String
        iidx = UBound(pin)
        oidx = iidx - (Tp - Fp)
        ReDim temparr(oidx)
        If Fp > iidx Then
            RaiseError("Bad Operator")
        Else
            tidx = 0
            For j = 0 To Fp - 1
                temparr(tidx) = pin(j)
                tidx += 1
            Next
            temparr(tidx) = Ip
            tidx += 1
            For j = Tp + 1 To iidx
                temparr(tidx) = pin(j)
                tidx += 1
            Next
        End If
        ReDim pin(oidx)
        For j = 0 To oidx
            pin(j) = temparr(j)
        Next
    End Sub

    ''' <summary>
    ''' Folds one operation at a time into a new system variable and splices its name back into the
    ''' token list until one token is left, then returns that token as text. Functions go first in a
    ''' fixed order, then ^, then * and /, then + and -. For "2*3+4" with an empty system table, [2,
    ''' *, 3, +, 4] becomes [_S0, +, 4] and then [_S1], and _S1 holds 10.
    ''' </summary>
    Function reducestr(ByVal stin As String) As String
        Dim tstr As String
        Dim idx As Integer = 0
        Dim tarray() As String
        Dim tvar As String
        Dim tval As Double
        tstr = SpaceIt(stin)
        tarray = parsestring(tstr)
        ' A function applies only to the next token, so "cos 60*2" is cos(60) times 2. Eval
        ' reduces a bracketed argument to one token first, and the trigonometric arguments are
        ' taken in degrees.
        idx = FindIdx(tarray, "cos")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Cos(convnum(tarray(idx + 1)) * (Math.PI / 180))
                ' The name uses the count before AddSVar increments it, so it matches the slot the
                ' value lands in.
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "cos")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "sin")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Sin(convnum(tarray(idx + 1)) * (Math.PI / 180))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "sin")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "tan")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Tan(convnum(tarray(idx + 1)) * (Math.PI / 180))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "tan")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "sqr")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Sqrt(convnum(tarray(idx + 1)))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "sqr")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "log")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Log(convnum(tarray(idx + 1)))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "log")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        ' FindIdx compares whole tokens, so the log loop above leaves log10 tokens for this one.
        idx = FindIdx(tarray, "log10")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Log10(convnum(tarray(idx + 1)))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "log10")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "atn")
        While Not idx = -1
            If idx < UBound(tarray) Then
                ' The result is converted back to degrees, matching the degree inputs of cos, sin
                ' and tan.
                tval = Math.Atan(convnum(tarray(idx + 1))) / (Math.PI / 180)
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "atn")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        idx = FindIdx(tarray, "exp")
        While Not idx = -1
            If idx < UBound(tarray) Then
                tval = Math.Exp(convnum(tarray(idx + 1)))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx, idx + 1, tvar)
                idx = FindIdx(tarray, "exp")
            Else
                RaiseError("Bad Syntax")
            End If
        End While


        ' Always takes the leftmost ^, so 2^3^2 is (2^3)^2 = 64.
        idx = FindIdx(tarray, "^")
        While Not idx = -1
            ' ^ needs an operand on each side; a leading or trailing ^ raises.
            If idx > 0 And idx < UBound(tarray) Then
                ' A sign right after the operator belongs to its operand: 2^-1 is 2^(-1).
                If IsOp(tarray(idx + 1)) Then ReplaceParams(tarray, idx + 1, idx + 2, tarray(idx + 1) & tarray(idx + 2))
                tval = convnum(tarray(idx - 1)) ^ convnum(tarray(idx + 1))
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx - 1, idx + 1, tvar)
                idx = FindIdx(tarray, "^")
            Else
                RaiseError("Bad Syntax")
            End If
        End While

        ' Takes the leftmost of / or *, so 8/2*2 is (8/2)*2 = 8.
        idx = FindIdx(tarray, "/", "*")
        While Not idx = -1
            If idx > 0 And idx < UBound(tarray) Then
                ' A sign after the operator is joined to its operand: 6*-2 becomes [6, *, -2], and
                ' convnum reads "-2" through Eval as a unary minus.
                If IsOp(tarray(idx + 1)) Then ReplaceParams(tarray, idx + 1, idx + 2, tarray(idx + 1) & tarray(idx + 2))
                If tarray(idx) = "/" Then
                    tval = convnum(tarray(idx - 1)) / convnum(tarray(idx + 1))
                Else
                    tval = convnum(tarray(idx - 1)) * convnum(tarray(idx + 1))
                End If
                tvar = "_S" & numsysvars.ToString
                AddSVar(tvar, tval)
                ReplaceParams(tarray, idx - 1, idx + 1, tvar)
                idx = FindIdx(tarray, "/", "*")

            Else
                RaiseError("Bad Syntax")

            End If
        End While


        idx = FindIdx(tarray, "+", "-")
        While Not idx = -1
            ' A sign at the start is unary: [-, 5] becomes one token holding -5. Elsewhere the
            ' leftmost + or - is applied, so 5-2+1 is (5-2)+1 = 4.
            If idx = 0 Then
                If idx < UBound(tarray) Then
                    If tarray(idx) = "+" Then
                        tval = convnum(tarray(idx + 1))
                    Else
                        tval = -convnum(tarray(idx + 1))
                    End If
                    tvar = "_S" & numsysvars.ToString
                    AddSVar(tvar, tval)
                    ReplaceParams(tarray, idx, idx + 1, tvar)
                    idx = FindIdx(tarray, "+", "-")
                Else
                    RaiseError("Bad Syntax")
                End If
            Else
                If idx > 0 And idx < UBound(tarray) Then
                    If IsOp(tarray(idx + 1)) Then ReplaceParams(tarray, idx + 1, idx + 2, tarray(idx + 1) & tarray(idx + 2))
                    If tarray(idx) = "+" Then
                        tval = convnum(tarray(idx - 1)) + convnum(tarray(idx + 1))
                    Else
                        tval = convnum(tarray(idx - 1)) - convnum(tarray(idx + 1))
                    End If
                    tvar = "_S" & numsysvars.ToString
                    AddSVar(tvar, tval)
                    ReplaceParams(tarray, idx - 1, idx + 1, tvar)
                    idx = FindIdx(tarray, "+", "-")
                Else
                    RaiseError("Bad Syntax")

                End If
            End If
        End While
        ' The last token is either a literal or variable that was never folded, or the name of the
        ' last system variable made. Callers pass it through convnum.
        Return tarray(0)
    End Function

    ''' <summary>
    ''' Repeatedly takes the first ")" and the nearest "(" before it, which is always an innermost
    ''' group, reduces its contents with reducestr and splices the result back in. For "2*(3+(1+1))"
    ''' the group "1+1" goes first. Once no ")" is left, any remaining "(" raises, and the rest is
    ''' reduced and resolved to a number.
    ''' </summary>
    Function Eval(ByVal stin As String) As Double
        Dim temps As String
        Dim tidx As Integer
        Dim pidx As Integer
        temps = SpaceIt(stin)
        While temps.Contains(")")
            tidx = temps.IndexOf(")")
            pidx = -1
            For j = tidx To 0 Step -1
                If temps(j) = "("c Then
                    pidx = j
                    Exit For
                End If
            Next
            If pidx = -1 Then
                RaiseError("Unmatched Brackets")
            Else
                ' The padding keeps the inserted name apart from its neighbours. With an empty
                ' system table, "cos(60)" becomes "cos _S0 ", so reducestr finds the argument as
                ' the next token after cos.
                temps = temps.Substring(0, pidx) & " " & reducestr(temps.Substring(pidx + 1, tidx - pidx - 1)) & " " & temps.Substring(tidx + 1)
            End If
        End While
        If temps.Contains("(") Then RaiseError("Unmatched Brackets")
        Return convnum(reducestr(temps))
    End Function

End Module
