' The first commit's own checks that need no database (UID, IBAN, BIC, e-mail).
Public Class RuleTests
    <Test>
    Public Sub uid_gets_ATU_prefix_and_rejects_another_country()
        Dim cl As New Class_eRechnung, xerror As String = ""
        ' The space is dropped and the ATU prefix is added: "1234 5678" gives "ATU12345678". A
        ' value with another prefix returns an empty string and sets xerror.
        Assert.AreEqual("ATU12345678", cl.eRechnung_UID("1234 5678", xerror))
        Assert.AreEqual("", cl.eRechnung_UID("DEU12345678", xerror))
        StringAssert.Contains("beginnt nicht mit 'ATU'", xerror)
    End Sub

    <Test>
    Public Sub iban_checks_length_and_check_digits()
        Dim cl As New Class_Allgemein, xerror As String = ""
        ' Spaces are allowed, as the grouped form here shows.
        Assert.IsTrue(cl.bank_iban("AT61 1904 3002 3457 3201", xerror))
        ' A long IBAN whose digits do not fit in a Decimal.
        Assert.IsTrue(cl.bank_iban("FR14 2004 1010 0505 0001 3M02 606", xerror))
        ' These are the same digits as the valid IBAN above, except that the last digit is 2
        ' instead of 1. Only the checksum fails.
        Assert.IsFalse(cl.bank_iban("AT611904300234573202", xerror))
        Assert.AreEqual("Die IBAN ist ungültig (Prüfsumme).", xerror)
        ' Eighteen characters: for the AT country code the length check fails before any checksum.
        Assert.IsFalse(cl.bank_iban("AT6119043002345732", xerror))
        Assert.AreEqual("Die IBAN ist nicht 20 Zeichen lang (Länderkennung AT).", xerror)
    End Sub

    <Test>
    Public Sub bic_needs_8_or_11_characters_beginning_with_a_letter()
        Dim cl As New Class_Allgemein, xerror As String = ""
        ' Eight characters starting with a letter pass. A leading digit or six characters fail,
        ' each with its own message.
        Assert.IsTrue(cl.bank_bic("BKAUATWW", xerror))
        Assert.IsFalse(cl.bank_bic("1KAUATWW", xerror))
        Assert.AreEqual("Die Swift-BIC (Bankverbindung) ist ungültig (beginnt nicht mit einem Buchstaben).", xerror)
        Assert.IsFalse(cl.bank_bic("BKAUAT", xerror))
        StringAssert.Contains("nicht 8 bzw. 11 Zeichen", xerror)
    End Sub

    <Test>
    Public Sub email_needs_one_at_and_a_domain_with_a_dot()
        ' An address needs exactly one @ and a dot after it. The empty address passes only in the
        ' call with True.
        Assert.IsTrue(Class_h_internet.email_gültig("office@muster.at", False))
        Assert.IsFalse(Class_h_internet.email_gültig("office@muster", False))
        Assert.IsFalse(Class_h_internet.email_gültig("a@b@muster.at", False))
        Assert.IsTrue(Class_h_internet.email_gültig("", True))
    End Sub
End Class
