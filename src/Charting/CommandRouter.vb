' Routes a numeric message id to the routine that fills the messages array for that id's group,
' then always finishes with LoadMessages. Before dispatch it resets the shared
' AppGlobals.ProcessData cursor, start and increment values, so each call begins from the same
' state.
Namespace Charting
Module CommandRouter
    Public Sub Route(ByRef messageId As Integer, ByRef messages() As String)

        ' These resets run before any handler, so values left by a previous call never carry over;
        ' the increment is 10.
        AppGlobals.ProcessData.CursorPosition = 0
        AppGlobals.ProcessData.Start = 0
        AppGlobals.ProcessData.Increment = 10

        ' An id in no case, such as 0 or 300, skips every handler and goes straight to
        ' LoadMessages.
        Select Case messageId
            Case 1, 2, 3, 4, 5
                FillErrorMessages(messageId, messages)

            Case 40, 41, 42, 199
                SelectProgressMessages(messageId, messages)

            Case 168, 169, 235, 236, 237, 238, 288, 289
                SelectLargeMessages(messageId, messages)

            Case 84, 97, 98, 172, 173, 174, 191, 192, 193, 194, 195, 196, 197, 198, 281
                GetMessageParts(messageId, messages)

            Case 200, 201, 202, 203, 204, 205, 206, 207, 217, 218, 219, 220, 221, 222, 223, 224, 225, 226, 227, 228, 229, 230, 231, 232, 233, 234, 241, 242, 243, 244, 245, 246, 247, 248, 249, 250, 252, 253, 256, 257, 258, 259
                GetMessageParts(messageId, messages)

            Case 107, 109, 110, 111, 112, 113, 114, 115, 116, 117, 118, 119, 120, 121, 122, 123, 124, 125, 126, 127, 128, 129, 130, 131, 132, 133, 134, 135, 139, 140, 141, 142, 143, 157, 158, 159, 160, 161, 162, 163, 166, 167
                FillErrorMessages(messageId, messages)

            Case 181, 182, 183, 184, 185, 186, 187, 188
                FillErrorMessages(messageId, messages)

            Case 208, 209, 210, 239, 240, 251, 254, 255
                FillErrorMessages(messageId, messages)

            Case 164, 165, 189, 190, 211, 212, 213, 214, 215, 216
                SelectErrorMessages(messageId, messages)

            Case 291
                SelectStatusMessages(messageId, messages)

            Case 292, 293, 294
                SelectModeMessages(messageId, messages)

            Case 295, 296
                SelectParamMessages(messageId, messages)

            Case 66
                LoadHeaders(messageId, messages)

        End Select

        ' This runs after every branch and receives the array as any handler left it.
        LoadMessages(messageId, messages)

    End Sub

End Module
End Namespace
