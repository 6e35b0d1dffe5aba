' Draws a fixed set of red and green lines into a new bitmap shown in the picture box each time
' Draw is clicked, and closes the form from its button.
Option Strict Off
Option Explicit On 

Imports System.Drawing.Bitmap
Imports System.Array

Public Class myGraphics

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The loop counter in Draw_Click is this class-level field rather than a local.
    ''' </summary>
    Private i As Short

    Private Sub myGraphics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load



    End Sub

    Dim x1, x2, y1, y2 As Single
    Dim grid(20, 20) As Array

    Private Sub Draw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Draw.Click

        Dim MyGraph As Drawing.Graphics
        Dim myPen As New Pen(Color.Red, 1)


        ' Each click replaces the earlier image, which is released, with a blank bitmap the size
        ' of the picture box.
        If myWindow.Image IsNot Nothing Then myWindow.Image.Dispose()
        ' With no alpha channel, pixels left undrawn show as black rather than transparent.
        myWindow.Image = New Bitmap(myWindow.Width, myWindow.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        MyGraph = Drawing.Graphics.FromImage(myWindow.Image)
        MyGraph.DrawLine(myPen, 5, 5, 50, 50)

        MyGraph.DrawLine(myPen, 300, 50, 200, 280)
        MyGraph.DrawLine(myPen, 55, 70, 300, 90)

        ' i takes 1, 21, 41, 61 and 81, so five green lines are drawn, from (11,11)-(199,201) up
        ' to (91,91)-(119,281).
        For i = 1 To 100 Step 20
            MyGraph.DrawLine(Pens.Green, 10 + i, 10 + i, 200 - i, 200 + i)
        Next

        myWindow.Refresh()
        ' The bitmap stays as the picture box image until the next click disposes and replaces it.
        myPen.Dispose() : MyGraph.Dispose()

    End Sub

    Private Sub myWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myWindow.Click

    End Sub



End Class
