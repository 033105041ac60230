Imports System.Net.Sockets
Imports Newtonsoft.Json

Namespace RAT4
Module Primary_parser

    Friend Async Function ParseLogMessage(message As String) As Task

        Dim parsedData As New Dictionary(Of String, Object)
        ' Split on CR, then trim LF, so CRLF endings give bare lines; blank lines are skipped.
        Dim messages As Array = message.Split(ControlChars.Cr)

        For Each msg As String In messages

            msg = msg.Trim(ControlChars.Cr)
            msg = msg.Trim(ControlChars.Lf)

            If Not msg = "" Then

                parsedData = Await GS_Parser.ParseMessage(msg)

            End If
        Next

    End Function


End Module
End Namespace
