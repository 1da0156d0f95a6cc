' Does Excel's part for the add-in and no more: loads the add-in beside this program, creates
' Cyrino.Excel.Functions as Excel's VBA front end does (CreateObject), and runs one call per input
' line, "Method arg1 arg2 ..." (double quotes keep spaces in an argument, and "" in them is one
' double quote, as in VBA; # starts a comment).
' Each result is printed; a recordset is printed row by row, as CopyFromRecordset would fill cells.
Module ExcelHost

    Function Main(args As String()) As Integer
        Reflection.Assembly.Load("CyrinoExcel")
        Dim addIn As Object = CreateObject("Cyrino.Excel.Functions")
        Dim input As TextReader = If(args.Length > 0, File.OpenText(args(0)), Console.In)
        Dim failed As Integer = 0
        Dim line As String = input.ReadLine()
        While line IsNot Nothing
            Dim words As List(Of String) = SplitLine(line)
            If words.Count > 0 Then
                Try
                    Print(words(0), CallByName(addIn, words(0), CallType.Method, words.Skip(1).Cast(Of Object).ToArray()))
                Catch ex As Exception
                    failed += 1
                    Console.WriteLine($"{words(0)} failed: {If(ex.InnerException, ex).Message}")
                End Try
            End If
            line = input.ReadLine()
        End While
        Return failed
    End Function

    Private Sub Print(method As String, result As Object)
        If result IsNot Nothing AndAlso TypeName(result) = "Recordset" Then
            Console.WriteLine($"{method} = {result.RecordCount} rows")
            Dim names As New List(Of String)
            For i As Integer = 0 To result.Fields.Count - 1
                names.Add(result.Fields(i).Name)
            Next
            Console.WriteLine(vbTab & String.Join(vbTab, names))
            result.MoveFirst()
            While Not result.EOF
                Dim values As New List(Of String)
                For i As Integer = 0 To result.Fields.Count - 1
                    values.Add(Convert.ToString(result.Fields(i).Value))
                Next
                Console.WriteLine(vbTab & String.Join(vbTab, values))
                result.MoveNext()
            End While
        Else
            Console.WriteLine($"{method} = {result}")
        End If
    End Sub

    Private Function SplitLine(line As String) As List(Of String)
        Dim words As New List(Of String)
        Dim word As New Text.StringBuilder()
        Dim quoted As Boolean = False, inWord As Boolean = False, previous As Char = " "c
        For Each c As Char In line
            If c = """"c Then
                If Not quoted AndAlso previous = """"c Then word.Append(c)
                quoted = Not quoted
                inWord = True
            ElseIf Char.IsWhiteSpace(c) AndAlso Not quoted Then
                If inWord Then words.Add(word.ToString())
                word.Clear()
                inWord = False
            ElseIf c = "#"c AndAlso Not quoted AndAlso Not inWord Then
                Exit For
            Else
                word.Append(c)
                inWord = True
            End If
            previous = c
        Next
        If inWord Then words.Add(word.ToString())
        Return words
    End Function

End Module
