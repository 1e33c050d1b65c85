' Declares the ImageVSImage form's nested types: a private mainCam structure of five integer
' fields, a public pObject structure grouping byte, Color, integer and boolean drawing settings,
' and the shape enumeration, whose members are valued 1 to 9.
Partial Public Class ImageVSImage
    Inherits Form

    Private Structure mainCam
        Public width As Integer
        Public height As Integer
        Public videoMode As Integer
        Public supportMode As Integer
        Public id As Integer
    End Structure

    Public Structure pObject
        Public 线宽 As Byte
        Public 线型 As Byte
        Public 颜色 As Color
        Public 透明度 As Integer
        Public 形状 As Byte
        Public chageBackColor As Boolean
    End Structure

    Public Enum shape As Integer
        直线 = 2
        虚线 = 3
        箭头 = 4
        任意线 = 1
        三角 = 5
        圆形 = 6
        矩形 = 7
        荧光笔 = 8
        橡皮刷 = 9
    End Enum

End Class
