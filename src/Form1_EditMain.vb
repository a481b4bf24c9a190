Public Class Form1_EditMain

End Class
