Public Class Form8_DienstPlan

End Class
