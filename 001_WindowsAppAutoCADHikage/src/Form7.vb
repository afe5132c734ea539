''' <summary>
''' No code here; the notice stays open, modeless, while the two north points are picked in
''' AutoCAD.
''' </summary>
Public Class Form7

End Class
