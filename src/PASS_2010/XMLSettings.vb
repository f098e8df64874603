' Reads and writes string settings in an XML file, where each section is a DataSet table with Key
' and Value columns. Both methods load the whole file into a DataSet, add the section table in
' memory if it is absent, and find the key with a DataTable Select filter. SetSetting updates or
' appends a row and rewrites the file, while GetSetting never writes.
Imports System.Data
Namespace PASS_2010
Public NotInheritable Class XMLSettings

    Public Shared Function GetSetting(ByVal FileName As String, ByVal Section As String, ByVal Key As String, ByVal [Default] As String) As String
        Dim FoundRows() As DataRow
        Dim ThisFile As String = String.Empty

        Dim data As New DataSet()

        If System.IO.File.Exists(FileName) Then
            Dim retVal As XmlReadMode = data.ReadXml(FileName)

            Dim tab As DataTable = data.Tables(Section)

            ' The empty table gives the Select below Key and Value columns to filter on when the
            ' file has no such section.
            If tab Is Nothing Then
                Dim newtab As DataTable = data.Tables.Add(Section)
                Dim column As DataColumn = data.Tables(Section).Columns.Add("Key", GetType(String))
                Dim column2 As DataColumn = data.Tables(Section).Columns.Add("Value", GetType(String))
            End If
        Else
            Dim newtab As DataTable = data.Tables.Add(Section)
            Dim column As DataColumn = data.Tables(Section).Columns.Add("Key", GetType(String))
            Dim column2 As DataColumn = data.Tables(Section).Columns.Add("Value", GetType(String))
        End If

        ' Single quotes are doubled so a key such as O'Brien becomes Key='O''Brien' and stays
        ' inside the filter's string literal.
        FoundRows = data.Tables(Section).[Select]("Key='" & Replace(Key, "'", "''") & "'")
        ' Only exactly one match is used, so zero or several matching rows fall back to Default.
        If FoundRows.Length = 1 Then
            ThisFile = FoundRows(0)("Value").ToString()
        End If

        ' A stored empty value also returns Default.
        If ThisFile = String.Empty Then
            ThisFile = [Default]
        End If
        Return ThisFile
    End Function 'GetSetting

    Public Shared Sub SetSetting(ByVal FileName As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim data As New DataSet()
        Dim FoundRows() As DataRow

        If System.IO.File.Exists(FileName) Then
            Dim retVal As XmlReadMode = data.ReadXml(FileName)

            Dim tab As DataTable = data.Tables(Section)

            If tab Is Nothing Then
                Dim newtab As DataTable = data.Tables.Add(Section)
                Dim column As DataColumn = data.Tables(Section).Columns.Add("Key", GetType(String))
                Dim column2 As DataColumn = data.Tables(Section).Columns.Add("Value", GetType(String))
            End If
        Else
            Dim newtab As DataTable = data.Tables.Add(Section)
            Dim column As DataColumn = data.Tables(Section).Columns.Add("Key", GetType(String))
            Dim column2 As DataColumn = data.Tables(Section).Columns.Add("Value", GetType(String))
        End If

        ' Find the rows that match the key
        FoundRows = data.Tables(Section).[Select]("Key='" & Replace(Key, "'", "''") & "'")
        If FoundRows.Length = 1 Then
            FoundRows(0)("Value") = Value
        Else
            Dim rElmt As DataRow = data.Tables(Section).NewRow()
            rElmt("Key") = Key
            rElmt("Value") = Value
            data.Tables(Section).Rows.Add(rElmt)
        End If

        ' WriteXml writes the entire DataSet, so every section read from the file is written back
        ' along with this change.
        data.WriteXml(FileName)
    End Sub 'SetSetting

End Class
End Namespace
