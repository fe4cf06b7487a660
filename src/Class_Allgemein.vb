''' <summary>
''' Groups independent helpers for a Windows Forms program: shaping a form into a rounded rectangle
''' with a painted drop shadow, counting substring occurrences, checking a SWIFT BIC and an IBAN,
''' and reading a grid column name. The methods share no state, and only form_rounded_corners reads
''' voffset_schatten, for the shadow width. Both bank checks return True when the value passes;
''' otherwise they return False and write a German message into the ByRef xtext_error argument,
''' which stays untouched when they return True. Because they use On Error Resume Next, runtime
''' errors inside them do not reach the caller.
''' </summary>
Public Class Class_Allgemein

    ''' <summary>
    ''' Needs the PaintEventArgs of the form's Paint event, so it must be called from that handler;
    ''' each repaint replaces the form's Region and repaints the shadow strips. r is the corner
    ''' radius in pixels.
    ''' </summary>
    Public Sub form_rounded_corners(ByVal f As Form,
                                    ByVal r As Integer,
                                    ByVal e As PaintEventArgs)
        Dim rc As New Rectangle(0, 0, f.Width, f.Height - 70)
        Dim graphpath As New System.Drawing.Drawing2D.GraphicsPath()
        Dim hi As Integer
        Dim br As Integer
        hi = f.Height
        br = f.Width
        Dim xr As Integer
        xr = r * 2
        ' The outline runs clockwise from the top edge, each straight line followed by a quarter
        ' arc in an xr-by-xr box; with r = 10 on a 300-pixel-wide form the top line runs from x 10
        ' to 290 and the top-right arc sits in the 20-pixel box at x 280, y 0.
        graphpath.AddLine(r, 0, br - r, 0)
        graphpath.AddArc(br - xr, 0, xr, xr, 270, 90)
        graphpath.AddLine(br, r, br, hi - r)
        graphpath.AddArc(br - xr, hi - xr, xr, xr, 0, 90)
        graphpath.AddLine(br - r, hi, r, hi)
        graphpath.AddArc(0, hi - xr, xr, xr, 90, 90)
        graphpath.AddLine(0, hi - r, 0, r)
        graphpath.AddArc(0, 0, xr, xr, 180, 90)
        ' Pixels outside the path are cut away from the form, which makes the corners see-through.
        f.Region = New Region(graphpath)
        graphpath.Dispose()
        ' Every pixel painted WhiteSmoke is shown transparent, so the WhiteSmoke squares below
        ' punch out the ends of the shadow strips.
        f.TransparencyKey = Color.WhiteSmoke
        ' Keeps the left end of the bottom strip transparent, so the shadow appears shifted right
        ' by voffset_schatten.
        rc = New Rectangle(0, f.Height - voffset_schatten, voffset_schatten, f.Height)
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, rc)
        ' Keeps the top end of the right strip transparent, so the shadow appears shifted down.
        rc = New Rectangle(f.Width - voffset_schatten, 0, f.Width, voffset_schatten)
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, rc)
        ' The bottom strip starts voffset_schatten pixels from the left, beside the transparent
        ' square; its width reaches past the form and is clipped.
        rc = New Rectangle(voffset_schatten, f.Height - voffset_schatten, f.Width, f.Height)
        Dim lgr As New System.Drawing.Drawing2D.LinearGradientBrush(rc, System.Drawing.Color.DarkGray, System.Drawing.Color.WhiteSmoke, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(Brushes.DarkGray, rc)
        ' Right strip, starting voffset_schatten down; with the bottom strip it forms an L-shaped
        ' dark gray shadow.
        rc = New Rectangle(f.Width - voffset_schatten, voffset_schatten, f.Width, f.Height)
        Dim lgr2 As New System.Drawing.Drawing2D.LinearGradientBrush(rc, System.Drawing.Color.DarkGray, System.Drawing.Color.WhiteSmoke, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(Brushes.DarkGray, rc)
        lgr.Dispose()
        lgr2.Dispose()

    End Sub
    ''' <summary>
    ''' After each match the text is cut just after the match's first character, so overlapping
    ''' matches count: "aaa" with "aa" matches at 1 (count 1, rest "aa"), again at 1 (count 2, rest
    ''' "a"), then not at all, returning 2. Empty xtext returns 0.
    ''' </summary>
    Public Function instr_count(ByVal xtext As String, ByVal xzeichen As String) As Integer
        Dim ergebnis As Integer = 0
        If Not xtext = "" Then
            Dim xzaehler As Integer = 0
            Dim xinhalt As String
            xinhalt = xtext
            Dim xpos As Integer = 1
            Do While xpos > 0
                xpos = InStr(1, xinhalt, xzeichen)
                If xpos > 0 Then
                    xzaehler = xzaehler + 1
                    xinhalt = Mid(xinhalt, xpos + 1)
                Else
                    xpos = -1
                End If
            Loop
            ergebnis = xzaehler
        End If
        instr_count = ergebnis
    End Function

    ''' <summary>
    ''' Checks only the length (8 or 11 characters) and the first character: "ABCDEF12" passes,
    ''' "1BCDEF12" or a 9-character value fails.
    ''' </summary>
    Public Function bank_bic(ByVal xbic As String, ByRef xtext_error As String) As Boolean
        On Error Resume Next
        Dim xret As Boolean = True
        If Not Len(xbic) = 8 Then
            If Not Len(xbic) = 11 Then
                xtext_error = "Die Swift-BIC (Bankverbindung) ist ungültig (nicht 8 bzw. 11 Zeichen)."
                xret = False
                ' bank_bic is still unassigned here, so the caller gets False.
                Exit Function
            End If
        End If
        ' IsNumeric on a single digit is True, so any value starting with 0–9 is rejected.
        If IsNumeric(Microsoft.VisualBasic.Left(xbic, 1)) Then
            xtext_error = "Die Swift-BIC (Bankverbindung) ist ungültig (beginnt nicht mit einem Buchstaben)."
            xret = False

        End If
        bank_bic = xret
    End Function

    ''' <summary>
    ''' Steps run in order: strip spaces, reject empty, cap at 34 characters, require two non-digit
    ''' leading characters, check the fixed length for five countries, then the mod-97 test; the
    ''' first failing step sets the message and returns False.
    ''' </summary>
    Public Function bank_iban(ByVal xiban As String, ByRef xtext_error As String) As Boolean
        On Error Resume Next
        Dim xret As Boolean = True
        ' * Leerzeichen entfernen 
        xiban = Replace(xiban, " ", "")
        xiban = Trim(xiban)
        ' An empty or blank IBAN returns False without setting xtext_error.
        If Len(xiban) = 0 Then
            Exit Function
        End If
        If Not Len(xiban) <= 34 Then
            xtext_error = "Die IBAN ist zu lang (max. 34 Zeichen)."
            xret = False
            Exit Function
        End If
        If IsNumeric(Microsoft.VisualBasic.Left(xiban, 1)) Then
            xtext_error = "Die IBAN beginnt nicht mit der Länderkennung."
            xret = False
            Exit Function
        End If
        If IsNumeric(Microsoft.VisualBasic.Mid(xiban, 2, 1)) Then
            xtext_error = "Die IBAN beginnt nicht mit der Länderkennung."
            xret = False
            Exit Function
        End If
        ' * Bankverbindung prüfen:
        ' * Austria: 
        Select Case Microsoft.VisualBasic.Left(xiban, 2)
            Case "AT"
                If Not Len(xiban) = 20 Then
                    xtext_error = "Die IBAN ist nicht 20 Zeichen lang (Länderkennung AT)."
                    xret = False
                    Exit Function
                End If
            Case "DE"
                If Not Len(xiban) = 22 Then
                    xtext_error = "Die IBAN ist nicht 22 Zeichen lang (Länderkennung DE)."
                    xret = False
                    Exit Function
                End If
            Case "CH"
                If Not Len(xiban) = 21 Then
                    xtext_error = "Die IBAN ist nicht 21 Zeichen lang (Länderkennung CH)."
                    xret = False
                    Exit Function
                End If
            Case "SI"
                If Not Len(xiban) = 19 Then
                    xtext_error = "Die IBAN ist nicht 19 Zeichen lang (Länderkennung SI)."
                    xret = False
                    Exit Function
                End If
            Case "HR"
                If Not Len(xiban) = 21 Then
                    xtext_error = "Die IBAN ist nicht 21 Zeichen lang (Länderkennung HR)."
                    xret = False
                    Exit Function
                End If
        End Select

        ' **************************************
        ' *          Berechnung Austria        *
        ' **************************************
        Dim xresult As Decimal
        xresult = CDec(Microsoft.VisualBasic.Mid(xiban, 5))
        xresult = xresult * 1000000
        xresult = xresult + CDbl(Microsoft.VisualBasic.Mid(xiban, 3, 2))
        Dim xnummer As Integer
        xnummer = Asc(Microsoft.VisualBasic.Left(xiban, 1)) - 55
        xresult = xresult + (xnummer * 10000)
        xnummer = Asc(Microsoft.VisualBasic.Mid(xiban, 2, 1)) - 55
        xresult = xresult + (xnummer * 100)
        Err.Clear()
        Dim xpruefsumme As Integer
        xpruefsumme = xresult Mod 97
        ' **************************************
        ' **************************************
        Dim bank_and_konto As String = ""
        Dim iban_strip As String = ""
        Dim bank_and_konto_mod97 As String = ""
        Dim iban_strip_mod97 As String = ""
        Dim bban_ch As String = "" 'bei Schweiz

        ' Als erstes werden nochmals sicherheitshalber alle nichtgewünschten Zeichen entfernt.
        ' Als Sicherheit sind es mehr als in der Oberfläche.
        iban_strip = xiban.Replace(" ", "")
        iban_strip = iban_strip.Replace("/", "")
        iban_strip = iban_strip.Replace(":", "")
        iban_strip = iban_strip.Replace("\", "")
        iban_strip = iban_strip.Replace("+", "")
        iban_strip = iban_strip.Replace("-", "")
        iban_strip = iban_strip.Replace("*", "")
        Dim lange As Integer
        lange = iban_strip.Length

        ' The first four characters (country code and check digits) move behind the rest, so
        ' "AT123456" becomes "3456at12" before letters are converted.
        bank_and_konto = iban_strip.Substring(0, 4)
        bban_ch = iban_strip.Substring(4, lange - 4)

        bank_and_konto = bban_ch.ToLower() & bank_and_konto.ToLower()


        ' Damit der Modulo 97 durchgeführt werden kann, müssen die Buchstaben
        ' durch Zaheln ersetzt werden.
        ' Bsp: a=10, b=11, c=12,.....z=35

        For Each c As Char In bank_and_konto
            ' Letters a–z become two-digit numbers and any other non-digit character is dropped,
            ' so "3456at12" turns into "3456102912" (a = 10, t = 29).
            If Not (IsNumeric(c)) Then
                Dim buchstabe As String
                Select Case c
                    Case "a" : buchstabe = 10
                    Case "b" : buchstabe = 11
                    Case "c" : buchstabe = 12
                    Case "d" : buchstabe = 13
                    Case "e" : buchstabe = 14
                    Case "f" : buchstabe = 15
                    Case "g" : buchstabe = 16
                    Case "h" : buchstabe = 17
                    Case "i" : buchstabe = 18
                    Case "j" : buchstabe = 19
                    Case "k" : buchstabe = 20
                    Case "l" : buchstabe = 21
                    Case "m" : buchstabe = 22
                    Case "n" : buchstabe = 23
                    Case "o" : buchstabe = 24
                    Case "p" : buchstabe = 25
                    Case "q" : buchstabe = 26
                    Case "r" : buchstabe = 27
                    Case "s" : buchstabe = 28
                    Case "t" : buchstabe = 29
                    Case "u" : buchstabe = 30
                    Case "v" : buchstabe = 31
                    Case "w" : buchstabe = 32
                    Case "x" : buchstabe = 33
                    Case "y" : buchstabe = 34
                    Case "z" : buchstabe = 35
                    Case " " : buchstabe = ""
                    Case Else : buchstabe = ""
                End Select
                bank_and_konto_mod97 = bank_and_konto_mod97 & buchstabe
            Else
                bank_and_konto_mod97 = bank_and_konto_mod97 & c
            End If
        Next

        Dim prueftotal As Decimal

        ' The expanded number can have more digits than a Decimal holds, so the remainder is
        ' taken digit by digit. An empty number leaves prueftotal 0, so the check below reports a
        ' Prüfsumme error.
        For Each xziffer As Char In bank_and_konto_mod97
            ' Each step keeps only the remainder, so prueftotal stays below 97: digits "131" give
            ' 1, then 13, then 131 Mod 97 = 34.
            prueftotal = (prueftotal * 10 + Val(xziffer)) Mod 97
        Next
        xpruefsumme = prueftotal Mod 97

        ' A remainder of exactly 1 is the only accepted result; xret then stays True.
        If xpruefsumme = 1 Then
        Else
            xtext_error = "Die IBAN ist ungültig (Prüfsumme)."
            xret = False

        End If
        bank_iban = xret
    End Function
    ''' <summary>
    ''' Returns the Name of the column at index xcolumn, or an empty string when the lookup throws,
    ''' for example for an index outside the column collection or a grid that is Nothing.
    ''' </summary>
    Public Function gridview_get_columname(ByVal xdatagridview As DataGridView, ByVal xcolumn As Integer) As String
        Dim xret As String = ""
        Try
            xret = xdatagridview.Columns(xcolumn).Name
        Catch ex As Exception

        End Try
        gridview_get_columname = xret
    End Function

End Class
