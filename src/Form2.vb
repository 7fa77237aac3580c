''' <summary>
''' Holds a size, two integers starting at one and a start time; loading does nothing.
''' </summary>
Public Class Form2


    Private cSize As Size
    Private intZero As Integer = 1
    Private itN As Integer = 1
    Private dStart As DateTime
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

End Class
