' Normalises and checks a UID number for e-invoicing, which must read "ATU" followed by eight
' digits. Spaces are removed first, and a bare eight-digit number gets "ATU" prepended. The
' length, digit and prefix checks then run in that order. The function returns the normalised ID,
' or an empty string with a message written to the ByRef error text.
Partial Public Class Class_eRechnung

    ''' <summary>
    ''' The error text is only assigned on failure and is left unchanged on success, so test the
    ''' return value for empty.
    ''' </summary>
    Public Function eRechnung_UID(ByVal xuid As String, ByRef xerror_text As String) As String

        '****************************************************************************************************************************
        '   eRechnung: UID-Nummer: Plausibilitätsprüfung
        '***************************************************************************************************************************

        eRechnung_UID = ""

        ' --------------------------------------------------------------------------------------------------------------------------
        ' Wenn 8-stellig, dann ist "ATU" voranzustellen:
        ' --------------------------------------------------------------------------------------------------------------------------

        xuid = Replace(xuid, " ", "")

        ' Example: "1234 5678" loses its space, has length 8 and becomes "ATU12345678".
        If Len(xuid) = 8 Then

            ' --------------------------------------------------------------------------------------------------------------------------
            ' Nur die acht Ziffern

            If Not (xuid Like "########") Then
                xerror_text = "Die UID-Nummer ' " & xuid & " ist ungültig (nicht numerisch)."

                eRechnung_UID = ""
                Exit Function
            End If

            xuid = "ATU" & xuid
        End If

        ' --------------------------------------------------------------------------------------------------------------------------
        ' UID-Format ist immer 11-stellig

        If Len(xuid) <> 11 Then
            xerror_text = "Die UID-Nummer ' " & xuid & " ist ungültig (nicht 11-stellig)."

            eRechnung_UID = ""
            Exit Function
        End If

        ' --------------------------------------------------------------------------------------------------------------------------
        ' Die 11-stellige UID muss ab der vierten Stelle numerisch sein

        If Not (Mid(xuid, 4) Like "########") Then
            xerror_text = "Die UID-Nummer ' " & xuid & " ist ungültig (letzten 8 Stellen nicht numerisch)."

            eRechnung_UID = ""
            Exit Function
        End If

        ' --------------------------------------------------------------------------------------------------------------------------
        ' Die UID muss mit ATU beginnen:

        If Left(xuid, 3) <> "ATU" Then
            ' Reached by other prefixes with eight trailing digits, e.g. "DE123456789", where
            ' "23456789" passes the digit test.
            xerror_text = "Die UID-Nummer ' " & xuid & " ist ungültig (beginnt nicht mit 'ATU')."

            eRechnung_UID = ""
            Exit Function
        End If

        eRechnung_UID = xuid

    End Function

End Class
