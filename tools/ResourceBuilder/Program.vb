Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Builds the page's Win32 string resource (type 101, id 101) from its readable markup source.
''' The generated page class reads the resource in slices, each named in src/ASP by its offset and
''' size. In the markup source a line "@@slice OFFSET" starts the text of the slice at that offset;
''' the text runs to the next such line, without the line break before it. Each slice is padded with
''' spaces to its size, just before its last line break (at its end when it has none); a slice that
''' outgrows its room fails the build. A slice the source does not hold is all spaces.
''' Usage: ResourceBuilder MARKUP ASPFOLDER OUTPUT.res
''' </summary>
Module Program

    Function Main(args As String()) As Integer
        Try
            Dim slices As New SortedDictionary(Of Integer, Integer)
            Dim callPattern As New Regex("(?:CreateResourceBasedLiteralControl\(|WriteUTF8ResourceString\([^,()]+,)\s*(\d+)\s*,\s*(\d+)")
            For Each file As String In Directory.GetFiles(args(1), "*.vb")
                For Each m As Match In callPattern.Matches(System.IO.File.ReadAllText(file))
                    slices(CInt(m.Groups(1).Value)) = CInt(m.Groups(2).Value)
                Next
            Next
            Dim total As Integer = 0
            For Each slice In slices
                If slice.Key <> total Then Throw New Exception("slices do not tile the resource at offset " & total)
                total += slice.Value
            Next

            Dim texts As New Dictionary(Of Integer, String)
            Dim current As Integer = -1
            Dim lines As New List(Of String)
            Dim sourceLines As String() = System.IO.File.ReadAllText(args(0)).Replace(vbCrLf, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
            For Each line As String In sourceLines.Concat({"@@slice " & total})
                Dim marker As Match = Regex.Match(line, "^@@slice (\d+)\s*$")
                If Not marker.Success Then
                    lines.Add(line)
                    Continue For
                End If
                If current >= 0 Then texts(current) = String.Join(vbLf, lines)
                current = CInt(marker.Groups(1).Value)
                If current <> total AndAlso Not slices.ContainsKey(current) Then Throw New Exception("no slice at offset " & current)
                lines.Clear()
            Next

            Dim data(total - 1) As Byte
            For Each slice In slices
                Dim content As String = ""
                If Not texts.TryGetValue(slice.Key, content) Then content = ""
                If Regex.IsMatch(content, "[^\x00-\x7F]") Then Throw New Exception("slice " & slice.Key & " is not ASCII")
                If content.Length > slice.Value Then
                    Throw New Exception("slice " & slice.Key & " holds " & content.Length & " bytes, its room is " & slice.Value)
                End If
                Dim lastBreak As Integer = content.LastIndexOf(vbLf)
                If lastBreak < 0 Then lastBreak = content.Length
                content = content.Insert(lastBreak, New String(" "c, slice.Value - content.Length))
                Encoding.ASCII.GetBytes(content, 0, content.Length, data, slice.Key)
            Next

            Using output As New BinaryWriter(System.IO.File.Create(args(2)))
                WriteEntry(output, 0, New Byte() {})
                WriteEntry(output, 101, data)
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("ResourceBuilder: error: " & ex.Message)
            Return 1
        End Try
    End Function

    ''' <summary>One .res entry: header with numeric type and name, then the data padded to 4 bytes.</summary>
    Private Sub WriteEntry(output As BinaryWriter, id As Short, data As Byte())
        output.Write(data.Length)
        output.Write(32)
        For Each part As Short In New Short() {-1, id, -1, id}
            output.Write(part)
        Next
        output.Write(0)
        output.Write(CShort(0))
        output.Write(CShort(0))
        output.Write(0)
        output.Write(0)
        output.Write(data)
        output.Write(New Byte((3 - (data.Length + 3) Mod 4) - 1) {})
    End Sub

End Module
