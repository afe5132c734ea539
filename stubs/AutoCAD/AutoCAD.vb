' STAND-IN: a plain stand-in for the AutoCAD host program (its COM type library), not a rebuild
' of AutoCAD. It holds only the members that the parts call. The open drawing is a small text file:
' its path is the environment variable ACAD_DRAWING, by default drawing.txt in the current folder.
' One entity a line, numbers in invariant culture:
'   LINE x1 y1 x2 y2 linetype
'   PLINE x1 y1 x2 y2 ... xn yn            (a light polyline, x,y pairs)
'   TEXT x y height rotation linetype text
'   PICK x y                              (the user's next click, used up by GetPoint)
'   LTYPE name                            (a linetype loaded into the drawing)
' Other lines (such as a "#" comment) are kept as they are and mean nothing.
' SelectOnScreen selects every entity of the drawing; additions are written back at once.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("AutoCAD.Application")>
Public Class AcadApplication
    Public Property Visible As Boolean
    Public ReadOnly Property ActiveDocument As New AcadDocument
End Class

Public Class AcadLineType
    Public Property Name As String
End Class

Public Class AcadDocument
    Friend Records As New List(Of String)
    Public ReadOnly Property ModelSpace As AcadModelSpace
    Public ReadOnly Property SelectionSets As New AcadSelectionSets(Me)
    Public ReadOnly Property Utility As AcadUtility
    Public ReadOnly Property Linetypes As AcadLineTypes
    Public Property ActiveLinetype As AcadLineType

    Public Sub New()
        ModelSpace = New AcadModelSpace(Me)
        Utility = New AcadUtility(Me)
        Linetypes = New AcadLineTypes(Me)
        ActiveLinetype = Linetypes.Item("CONTINUOUS")
        If File.Exists(FilePath) Then Records.AddRange(File.ReadAllLines(FilePath))
    End Sub

    Friend Shared ReadOnly Property FilePath As String
        Get
            Dim p As String = Environment.GetEnvironmentVariable("ACAD_DRAWING")
            If String.IsNullOrEmpty(p) Then p = "drawing.txt"
            Return p
        End Get
    End Property

    Friend Sub Save()
        File.WriteAllLines(FilePath, Records)
    End Sub

    Friend Shared Function Num(ByVal v As Double) As String
        Return v.ToString("R", CultureInfo.InvariantCulture)
    End Function

    Friend Shared Function Fields(ByVal record As String) As String()
        Return record.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Friend Shared Function Val(ByVal s As String) As Double
        Return Double.Parse(s, CultureInfo.InvariantCulture)
    End Function
End Class

Public Class AcadModelSpace
    Private ReadOnly Doc As AcadDocument

    Friend Sub New(ByVal d As AcadDocument)
        Doc = d
    End Sub

    Public ReadOnly Property Document As AcadDocument
        Get
            Return Doc
        End Get
    End Property

    Public Function AddLine(ByVal StartPoint As Object, ByVal EndPoint As Object) As AcadLine
        Doc.Records.Add(String.Join(" ", "LINE", AcadDocument.Num(StartPoint(0)), AcadDocument.Num(StartPoint(1)),
                                    AcadDocument.Num(EndPoint(0)), AcadDocument.Num(EndPoint(1)), Doc.ActiveLinetype.Name))
        Doc.Save()
        Return New AcadLine(Doc.Records(Doc.Records.Count - 1))
    End Function

    Public Function AddText(ByVal TextString As String, ByVal InsertionPoint As Object, ByVal Height As Double) As AcadText
        Doc.Records.Add(String.Join(" ", "TEXT", AcadDocument.Num(InsertionPoint(0)), AcadDocument.Num(InsertionPoint(1)),
                                    AcadDocument.Num(Height), "0", Doc.ActiveLinetype.Name, TextString))
        Doc.Save()
        Return New AcadText(Doc, Doc.Records.Count - 1)
    End Function
End Class

Public Class AcadLine
    Public ReadOnly Property ObjectName As String = "AcDbLine"
    Public ReadOnly Property StartPoint As Double()
    Public ReadOnly Property EndPoint As Double()

    Friend Sub New(ByVal record As String)
        Dim f() As String = AcadDocument.Fields(record)
        StartPoint = {AcadDocument.Val(f(1)), AcadDocument.Val(f(2)), 0}
        EndPoint = {AcadDocument.Val(f(3)), AcadDocument.Val(f(4)), 0}
    End Sub
End Class

Public Class AcadLWPolyline
    Public ReadOnly Property ObjectName As String = "AcDbPolyline"
    Public ReadOnly Property Coordinates As Double()

    Friend Sub New(ByVal record As String)
        Coordinates = AcadDocument.Fields(record).Skip(1).Select(AddressOf AcadDocument.Val).ToArray()
    End Sub
End Class

Public Class AcadText
    Public ReadOnly Property ObjectName As String = "AcDbText"
    Private ReadOnly Doc As AcadDocument
    Private ReadOnly Index As Integer

    Friend Sub New(ByVal d As AcadDocument, ByVal i As Integer)
        Doc = d
        Index = i
    End Sub

    ''' <summary>
    ''' Turns the text by Angle about BasePoint: its insertion point moves and its rotation grows.
    ''' </summary>
    Public Sub Rotate(ByVal BasePoint As Object, ByVal RotationAngle As Double)
        Dim f() As String = Doc.Records(Index).Split(New Char() {" "c}, 7)
        Dim dx As Double = AcadDocument.Val(f(1)) - BasePoint(0)
        Dim dy As Double = AcadDocument.Val(f(2)) - BasePoint(1)
        f(1) = AcadDocument.Num(BasePoint(0) + dx * Math.Cos(RotationAngle) - dy * Math.Sin(RotationAngle))
        f(2) = AcadDocument.Num(BasePoint(1) + dx * Math.Sin(RotationAngle) + dy * Math.Cos(RotationAngle))
        f(4) = AcadDocument.Num(AcadDocument.Val(f(4)) + RotationAngle)
        Doc.Records(Index) = String.Join(" ", f)
        Doc.Save()
    End Sub
End Class

Public Class AcadSelectionSets
    Private ReadOnly Doc As AcadDocument
    Friend ReadOnly Names As New List(Of String)

    Friend Sub New(ByVal d As AcadDocument)
        Doc = d
    End Sub

    Public Function Add(ByVal Name As String) As AcadSelectionSet
        If Names.Contains(Name) Then Throw New COMException("Duplicate record name", &H80200021)
        Names.Add(Name)
        Return New AcadSelectionSet(Doc, Me, Name)
    End Function
End Class

Public Class AcadSelectionSet
    Implements IEnumerable

    Private ReadOnly Doc As AcadDocument
    Private ReadOnly Owner As AcadSelectionSets
    Private ReadOnly Name As String
    Private ReadOnly Items As New List(Of Object)

    Friend Sub New(ByVal d As AcadDocument, ByVal o As AcadSelectionSets, ByVal n As String)
        Doc = d
        Owner = o
        Name = n
    End Sub

    Public Sub SelectOnScreen()
        Items.Clear()
        For i As Integer = 0 To Doc.Records.Count - 1
            Select Case AcadDocument.Fields(Doc.Records(i)).FirstOrDefault()
                Case "LINE" : Items.Add(New AcadLine(Doc.Records(i)))
                Case "PLINE" : Items.Add(New AcadLWPolyline(Doc.Records(i)))
                Case "TEXT" : Items.Add(New AcadText(Doc, i))
            End Select
        Next
    End Sub

    Public Sub Delete()
        Owner.Names.Remove(Name)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Items.GetEnumerator()
    End Function
End Class

Public Class AcadUtility
    Private ReadOnly Doc As AcadDocument

    Friend Sub New(ByVal d As AcadDocument)
        Doc = d
    End Sub

    ''' <summary>
    ''' The next PICK of the drawing, used up; with none left it fails as a cancelled pick does.
    ''' </summary>
    Public Function GetPoint(Optional ByVal Point As Object = Nothing, Optional ByVal Prompt As String = "") As Object
        Dim i As Integer = Doc.Records.FindIndex(Function(r) AcadDocument.Fields(r).FirstOrDefault() = "PICK")
        If i < 0 Then Throw New COMException("User input is a keyword", &H80020009)
        Dim f() As String = AcadDocument.Fields(Doc.Records(i))
        Doc.Records.RemoveAt(i)
        Doc.Save()
        Return New Double() {AcadDocument.Val(f(1)), AcadDocument.Val(f(2)), 0}
    End Function
End Class

Public Class AcadLineTypes
    Private ReadOnly Doc As AcadDocument

    Friend Sub New(ByVal d As AcadDocument)
        Doc = d
    End Sub

    ''' <summary>
    ''' CONTINUOUS is always there; any other linetype only once Load has put it in the drawing.
    ''' </summary>
    Public Function Item(ByVal Index As Object) As AcadLineType
        Dim n As String = CStr(Index).ToUpperInvariant()
        If n <> "CONTINUOUS" And Not Doc.Records.Contains("LTYPE " & n) Then
            Throw New COMException("Key not found", &H80020009)
        End If
        Return New AcadLineType With {.Name = n}
    End Function

    Public Sub Load(ByVal Name As String, ByVal FileName As String)
        Doc.Records.Add("LTYPE " & Name.ToUpperInvariant())
        Doc.Save()
    End Sub
End Class
