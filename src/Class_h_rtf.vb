''' <summary>
''' Replaces six marker sequences with German umlaut characters; all other text, including RTF
''' control words, passes through unchanged.
''' </summary>
Public Class Class_h_rtf
    Public Shared Function rtf_to_text(xtext As String) As String

        xtext = Replace(xtext, "´e4", "ä")
        xtext = Replace(xtext, "´f6", "ö")
        xtext = Replace(xtext, "´fc", "ü")
        xtext = Replace(xtext, "´c4", "Ä")
        xtext = Replace(xtext, "´d6", "Ö")
        xtext = Replace(xtext, "´dc", "Ü")

        rtf_to_text = xtext
    End Function
End Class
