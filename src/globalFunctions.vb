' Writes a sized test file by binary-serializing a Hashtable of string pairs, and appends a
' license notice to window titles based on the module's license fields.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Module globalFunctions
    Public licenseType As String = "Freeware"
    Public licenseowner As String = ""

    Public Function genDataFile(ByVal fileSizeKb As Int64, ByVal pathAndFileName As String) As Boolean
        Dim i As Int64 = 0
        Dim ht As New Hashtable()
        Dim fs As FileStream
        Dim bf As BinaryFormatter

        ' The loop is inclusive, so it makes fileSizeKb*12+1 entries: 2 gives 25 and 0 gives one.
        ' Each key starts with i, so Add never sees a duplicate.
        For i = 0 To fileSizeKb * 12
            ht.Add(i & "abcdefghijklmnopqrstuvwxyz1234567890", i & "abcdefghijklmnopqrstuvwxyz1234567890")
        Next
        fs = New FileStream(pathAndFileName, IO.FileMode.Create)
        bf = New BinaryFormatter()

        Try
            ' Only SerializationException yields False; other errors propagate once Finally closes
            ' the stream.
            bf.Serialize(fs, ht)
            genDataFile = True
        Catch ex As Runtime.Serialization.SerializationException
            genDataFile = False
        Finally
            fs.Close()
        End Try
    End Function
    Public Function fillFormHeaderWithLicenseInfo(ByVal paramCurFormHeader As String) As String
        Dim returnString As String = ""

        ' The comparisons are exact, so any other value, including the default "Freeware", gets
        ' the freeware suffix.
        If licenseType = "Commercial single" Then
            returnString = paramCurFormHeader & " - This Commercial (single) version is licensed for a single PC for " & licenseowner & "."
        ElseIf licenseType = "Commercial full" Then
            returnString = paramCurFormHeader & " - This Commercial (full) version is licensed unlimited for " & licenseowner & "."
        Else
            returnString = paramCurFormHeader & " - This freeware version is for privat use ONLY!"
        End If

        fillFormHeaderWithLicenseInfo = returnString
    End Function
End Module
