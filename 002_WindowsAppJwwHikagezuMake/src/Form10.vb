''' <summary>
''' Settings for the point-time calculation (Form1.Button8 with OpnFlg 2): the same as Form6, kept
''' in the sFilePathD6 file.
''' </summary>
Public Class Form10
    Inherits Form6

    Public Sub New()
        MyBase.New()
        Me.Name = "Form10"
        Me.Text = "指定点時間計算の設定"
    End Sub

    Protected Overrides ReadOnly Property sFilePathSet As String
        Get
            Return Hairetsu.sFilePathD6
        End Get
    End Property
End Class
