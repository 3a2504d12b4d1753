Imports System.Data.SqlClient

''' <summary>
''' Holds an email-address check that reports each problem in a message box, plus a nested holder of
''' settings for outgoing mail.
''' </summary>
Class MyEmail

    ''' <summary>
    ''' Returns the string "Valid" or "Invalid", not a Boolean, and shows a message box for the
    ''' first rule that fails, so it must run on the UI thread. Checks run in this order: blank,
    ''' count of "@", a "." after the "@", then position of the "@".
    ''' </summary>
    Friend Function CheckIfEmailAddressIsValid(ByVal strEmailAddressToCheck As String) As String

        Dim ReturnResult As String = "Valid"
        Select Case strEmailAddressToCheck
            ' VB string comparison treats Nothing as equal to "", so a null address also lands
            ' here; a whitespace-only address does not.
            Case ""
                MessageBox.Show("The ""Return Email Address"" cannot be blank." & Environment.NewLine & _
                    Environment.NewLine & _
                    "Please enter a valid email address.", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ReturnResult = "Invalid"
                Return ReturnResult

            Case Else
                Dim strAddressToCheck() As String = strEmailAddressToCheck.Split(New [Char]() {"@"c})

                Select Case strAddressToCheck.GetUpperBound(0)
                    Case 1
                    Case 0
                        MessageBox.Show("The ""Return Email Address"" does not contain the ""@"" symbol.", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ReturnResult = "Invalid"
                        Return ReturnResult

                    Case Else
                        MessageBox.Show("The ""Return Email Address"" contains " + strAddressToCheck.GetUpperBound(0).ToString + """@"" symbols.", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ReturnResult = "Invalid"
                        Return ReturnResult
                End Select

                If Not strAddressToCheck(1).Contains(".") Then
                    MessageBox.Show("The ""Return Email Address"" does not contain a "".""", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ReturnResult = "Invalid"
                    Return ReturnResult
                End If

                ' Exactly one "@" is guaranteed above, so IndexOf gives its position; "@b.c"
                ' yields 0 and is rejected for having nothing before it.
                Dim intIndexOfAtSymbol As Integer = strEmailAddressToCheck.IndexOf(CChar("@"))
                Select Case intIndexOfAtSymbol
                    Case 0
                        MessageBox.Show("The ""Return Email Address"" does not have any characters" & Environment.NewLine & _
                                        "preceeding the ""@"" symbol.", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ReturnResult = "Invalid"
                        Return ReturnResult
                    Case strEmailAddressToCheck.Length - 1
                        MessageBox.Show("The ""Return Email Address"" does not have any characters" & Environment.NewLine & _
                                        "after the ""@"" symbol.", "Invalid Email Address", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ReturnResult = "Invalid"
                        Return ReturnResult
                End Select
        End Select

        Return ReturnResult
    End Function

    ''' <summary>
    ''' Holds the sender, two recipients, SMTP host and port, and login credentials as field
    ''' defaults; each instance starts with these values and callers may overwrite them.
    ''' </summary>
    Friend Class CommSettings
        Friend strFromTeldeVan As String = "support@company.example"

        Friend strToAddrError As String = "developer@company.example"
        Friend strToAddrInfo As String = "errors@company.example"

        Friend strSmtpHost As String = "mail.company.example"
        Friend intSmtpPort As Integer = 1025

        Friend strCredName As String = "errors@company.example"
        Friend strCredPW As String = "<smtp-password>"
    End Class

End Class
