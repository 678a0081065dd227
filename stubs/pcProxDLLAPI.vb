' Stand-in for the card reader's SDK (pcProxDLLAPI): no reader device is attached here.
' A card is put on the reader by writing its 8 byte values, as decimal numbers on one line
' (for example "0 0 0 0 0 0 1 200"), into Data/pcProx.txt beside the program. getActiveID then
' reads them, takes the card off (deletes the file) and returns how many bytes it read; with no
' file it returns 0. getActiveID_byte(n) returns byte n of the last card read.
Public Class pcProxDLLAPI
    Private Shared ActiveID(7) As Byte

    Public Shared Function getActiveID(ByVal bufferSize As Short) As Short
        Dim cardFile As String = System.IO.Path.Combine(Application.StartupPath, "Data", "pcProx.txt")
        If Not System.IO.File.Exists(cardFile) Then Return 0
        Dim values() As String = System.IO.File.ReadAllText(cardFile).Split(New Char() {" "c, ","c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        System.IO.File.Delete(cardFile)
        Array.Clear(ActiveID, 0, ActiveID.Length)
        Dim count As Short = CShort(Math.Min(Math.Min(values.Length, bufferSize), ActiveID.Length))
        For n As Integer = 0 To count - 1
            ActiveID(n) = CByte(values(n))
        Next
        Return count
    End Function

    Public Shared Function getActiveID_byte(ByVal n As Short) As Byte
        Return ActiveID(n)
    End Function
End Class
