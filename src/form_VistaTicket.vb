Imports System.IO

''' <summary>
''' Shows the ticket that _printTicket has just saved in tmp/ticket.pdf.
''' </summary>
Public Class form_VistaTicket

    Private Sub form_VistaTicket_Load(sender As Object, e As EventArgs) Handles Me.Load
        AxAcroPDF1.LoadFile(Path.GetFullPath("tmp/ticket.pdf"))
    End Sub

End Class
