' Stand-in for the external label program that the label printer starts; it prints nothing.
' Takes /F="label format" /D="data file" /PRN="printer" /C="copies" /P, reads the CSV data file
' and appends what it would print (printer, label format, copies, then each data row as
' header=value pairs, as many times as the copies) to printed.txt beside this program.
' A missing data file is an error: a message and exit code 1.
Module LabelProgram
    Function Main(args As String()) As Integer
        Dim dictArgs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each strArg In args
            Dim intEquals = strArg.IndexOf("="c)
            If intEquals > 0 Then dictArgs(strArg.Substring(0, intEquals)) = strArg.Substring(intEquals + 1).Trim(""""c) Else dictArgs(strArg) = ""
        Next
        Dim strDataFile As String = Nothing
        If Not dictArgs.TryGetValue("/D", strDataFile) OrElse Not File.Exists(strDataFile) Then
            Console.Error.WriteLine("Data file not found: " & strDataFile)
            Return 1
        End If
        Dim intCopies As Integer = 1
        If dictArgs.ContainsKey("/C") Then intCopies = CInt(dictArgs("/C"))
        Dim lstOut As New List(Of String) From {
            "Printer: " & If(dictArgs.ContainsKey("/PRN"), dictArgs("/PRN"), ""),
            "Label format: " & If(dictArgs.ContainsKey("/F"), dictArgs("/F"), ""),
            "Copies: " & intCopies,
            "Print: " & If(dictArgs.ContainsKey("/P"), "yes", "no")}
        Using tfpParser As New FileIO.TextFieldParser(strDataFile)
            tfpParser.SetDelimiters(",")
            tfpParser.HasFieldsEnclosedInQuotes = True
            Dim arrHeaders As String() = If(tfpParser.EndOfData, New String() {}, tfpParser.ReadFields())
            While Not tfpParser.EndOfData
                Dim arrFields = tfpParser.ReadFields()
                Dim strLabel = "Label: " & String.Join("; ", arrHeaders.Select(Function(h, i) h & "=" & If(i < arrFields.Length, arrFields(i), "")))
                For intCopy = 1 To intCopies
                    lstOut.Add(strLabel)
                Next
            End While
        End Using
        File.AppendAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "printed.txt"), lstOut)
        Return 0
    End Function
End Module
