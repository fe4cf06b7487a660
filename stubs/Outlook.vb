' Stand-in for Outlook, which can't be had here: send_outlook gets it through
' CreateObject("OutLook.Application"). It has just what send_outlook calls. Send writes the mail
' (recipients, subject, HTML body, attachment names) as one file into the folder "outbox" beside
' the program.
Imports System.Runtime.InteropServices

<ProgId("Outlook.Application")>
Public Class Outlook_Application
    Public ReadOnly Property Session As New Outlook_Session

    ''' <summary>
    ''' xtype is ignored here, so any item type gives a mail item; Outlook's CreateItem returns an
    ''' item of the type asked for.
    ''' </summary>
    Public Function CreateItem(ByVal xtype As Integer) As Object
        Return New Outlook_MailItem
    End Function
End Class

Public Class Outlook_Session
    ''' <summary>
    ''' Always empty here; in Outlook it lists the profile's accounts.
    ''' </summary>
    Public ReadOnly Property Accounts As New List(Of Object)
End Class

Public Class Outlook_Recipient
    Public Property Name As String
    Public Property Type As Integer = 1
End Class

Public Class Outlook_Recipients
    Friend ReadOnly xlist As New List(Of Outlook_Recipient)

    Public Function Add(ByVal xname As String) As Outlook_Recipient
        Add = New Outlook_Recipient With {.Name = xname}
        xlist.Add(Add)
    End Function
End Class

Public Class Outlook_Attachments
    Friend ReadOnly xlist As New List(Of String)

    Public Sub Add(ByVal xfile As String)
        xlist.Add(xfile)
    End Sub
End Class

Public Class Outlook_MailItem
    Public ReadOnly Property Recipients As New Outlook_Recipients
    Public ReadOnly Property Attachments As New Outlook_Attachments
    Public Property Subject As String = ""
    Public Property BodyFormat As Integer
    Public Property HTMLBody As String = ""
    Public Property Importance As Integer = 1
    Public Property SendUsingAccount As Object

    Public Sub Send()
        Dim xoutbox As String = Class_h.programm_verzeichnis() & "outbox\"
        IO.Directory.CreateDirectory(xoutbox)
        Dim xtext As New Text.StringBuilder
        For Each r As Outlook_Recipient In Recipients.xlist
            xtext.AppendLine(If(r.Type = 1, "To: ", "Cc: ") & r.Name)
        Next
        xtext.AppendLine("Subject: " & Subject)
        For Each a As String In Attachments.xlist
            xtext.AppendLine("Attachment: " & class_h_file.filename_get(a))
        Next
        xtext.AppendLine().Append(HTMLBody)
        IO.File.WriteAllText(xoutbox & Format(Now, "yyyyMMdd_HHmmss_fffffff") & ".eml", xtext.ToString)
    End Sub
End Class
