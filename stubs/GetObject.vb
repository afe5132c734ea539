' STAND-IN for Visual Basic's GetObject, linked into each part that calls it: under Mono
' GetObject(, "AutoCAD.Application") fails ("Cannot create ActiveX component"). CreateObject finds
' the class of the program that carries the ProgId (stubs/AutoCAD).
Module GetObjectStandIn
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        Return CreateObject([Class])
    End Function
End Module
