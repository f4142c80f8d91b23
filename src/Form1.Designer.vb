Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonSCRAP20 As Button
    Friend WithEvents ButtonSCRAP19 As Button
    Friend WithEvents ButtonSCRAP18 As Button
    Friend WithEvents ButtonSCRAP17 As Button
    Friend WithEvents ButtonSCRAP16 As Button
    Friend WithEvents ButtonSCRAP15 As Button
    Friend WithEvents ButtonSCRAP14 As Button
    Friend WithEvents ButtonSCRAP13 As Button
    Friend WithEvents ButtonSCRAP12 As Button
    Friend WithEvents ButtonSCRAP11 As Button
    Friend WithEvents ButtonSCRAP10 As Button
    Friend WithEvents ButtonSCRAP9 As Button
    Friend WithEvents ButtonSCRAP8 As Button
    Friend WithEvents ButtonSCRAP7 As Button
    Friend WithEvents ButtonSCRAP6 As Button
    Friend WithEvents ButtonSCRAP5 As Button
    Friend WithEvents ButtonSCRAP4 As Button
    Friend WithEvents ButtonSCRAP3 As Button
    Friend WithEvents ButtonSCRAP2 As Button
    Friend WithEvents ButtonSCRAP1 As Button
    Friend WithEvents ButtonADJ_FIX As Button
    Friend WithEvents ButtonADJ_SCRAP As Button
End Class
