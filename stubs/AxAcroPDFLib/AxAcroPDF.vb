' Stand-in for Adobe Reader's PDF control (AxAcroPDFLib.AxAcroPDF), a COM control that can't be
' had here. It renders no PDF: it shows the path of the file that it was given.

Public Class AxAcroPDF
    Inherits System.Windows.Forms.Label

    Public Function LoadFile(fileName As String) As Boolean
        Text = fileName
        Return IO.File.Exists(fileName)
    End Function

End Class
