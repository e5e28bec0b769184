' The host example: does with a plug-in what the outside desktop host does. It loads the plug-in
' assemblies beside it, creates one plug-in by its ProgId, calls the named methods on that object in
' order with the given arguments and prints each result.
' Usage: mono Host.exe ProgId Method [argument ...] [+ Method [argument ...]] ...
' An argument ProgId{Name=value;...} is an object made by its ProgId, {1;2;...} an array of numbers.
Imports System.IO
Imports System.Reflection

Module Program
    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.WriteLine("Usage: Host.exe ProgId Method [argument ...] [+ Method [argument ...]] ...")
            Return 2
        End If
        For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            Assembly.LoadFrom(file)
        Next
        Dim plugin = CreateObject(args(0))
        Dim failed = 0
        Dim calls As New List(Of List(Of String)) From {New List(Of String)}
        For Each arg In args.Skip(1)
            If arg = "+" Then calls.Add(New List(Of String)) Else calls.Last().Add(arg)
        Next
        For Each c In calls
            Console.WriteLine(String.Join(" ", c) & ":")
            Try
                Print(CallByName(plugin, c(0), CallType.Method, c.Skip(1).Select(AddressOf Argument).ToArray()), "  ")
            Catch ex As Exception
                Console.WriteLine("  error: " & If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex).Message)
                failed = 1
            End Try
        Next
        Return failed
    End Function

    ' An argument ProgId{Name=value;...} is an object made by its ProgId with those properties, and
    ' {1;2;...} an array of whole numbers; any other is the text itself.
    Function Argument(text As String) As Object
        Dim open = text.IndexOf("{"c)
        If open < 0 OrElse Not text.EndsWith("}") Then Return text
        Dim parts = text.Substring(open + 1, text.Length - open - 2).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
        If open = 0 Then Return parts.Select(Function(p) CInt(p)).ToArray()
        Dim made = CreateObject(text.Substring(0, open))
        For Each part In parts
            CallByName(made, part.Substring(0, part.IndexOf("="c)), CallType.Let, part.Substring(part.IndexOf("="c) + 1))
        Next
        Return made
    End Function

    ' Plain values as they are, an array's items one by one, another object's public properties.
    Sub Print(value As Object, indent As String)
        If value Is Nothing Then
            Console.WriteLine(indent & "(Nothing)")
        ElseIf TypeOf value Is String OrElse value.GetType().IsPrimitive OrElse TypeOf value Is Date OrElse TypeOf value Is Decimal Then
            Console.WriteLine(indent & value.ToString())
        ElseIf TypeOf value Is IEnumerable Then
            For Each item In CType(value, IEnumerable)
                Print(item, indent & "- ")
            Next
        Else
            For Each p In value.GetType().GetProperties()
                Console.WriteLine(indent & p.Name & " = " & Convert.ToString(p.GetValue(value, Nothing)))
            Next
        End If
    End Sub
End Module
