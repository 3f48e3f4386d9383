Imports System.IO
Imports System.Reflection
Imports SceneMax

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the real Form1 from the state the program is in after its licence check.
''' </summary>
Public Module Harness

    Public Function NewForm() As Form1
        Dim form As New Form1()
        form.blCMCheck = True
        Return form
    End Function

    Public Function [Call](form As Object, name As String, ParamArray args() As Object) As Object
        Return form.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, args)
    End Function

    Public Function Field(form As Object, name As String) As Object
        Return form.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
    End Function

    ''' <summary>Writes an AVI whose header gives it the length in seconds (10 frames a second).</summary>
    Public Function Avi(folder As String, name As String, seconds As Integer) As String
        Dim path = IO.Path.Combine(folder, name & ".avi")
        Using w As New BinaryWriter(File.Create(path))
            Dim chunk = Sub(id As String) w.Write(Text.Encoding.ASCII.GetBytes(id))
            chunk("RIFF") : w.Write(204) : chunk("AVI ")
            chunk("LIST") : w.Write(192) : chunk("hdrl")
            chunk("avih") : w.Write(56) : w.Write(100000) : w.Write(New Byte(11) {}) : w.Write(seconds * 10) : w.Write(New Byte(35) {})
            chunk("LIST") : w.Write(116) : chunk("strl")
            chunk("strh") : w.Write(56) : chunk("vids") : w.Write(New Byte(51) {})
            chunk("strf") : w.Write(40) : w.Write(40) : w.Write(New Byte(35) {})
        End Using
        Return path
    End Function

End Module
