''' <summary>
''' The graph window: the chart dialogs draw into the shared Bitmap b and show it in PictureBox1.
''' </summary>
Public Class frmGraph
End Class
