Partial Public Module Coord_T_Coord

    ''' <summary>
    ''' 平面上的一个点(X,Y)
    ''' </summary>
    Public Class Coord_XY
        Public X As Double
        Public Y As Double

        Sub New()
        End Sub

        Sub New(ByVal X_In As Double, ByVal Y_In As Double)
            X = X_In
            Y = Y_In
        End Sub

        ''' <summary>
        ''' 拷贝本身过来，不是指针
        ''' </summary>
        Public Sub CopyMyselfXY(ByVal Coord_XY_In As Coord_XY)
            X = Coord_XY_In.X
            Y = Coord_XY_In.Y
        End Sub

        ''' <summary>
        ''' 两点间的距离
        ''' </summary>
        Public Shared Function GetLongOfTwoPoint(ByVal P1 As Coord_XY, ByVal P2 As Coord_XY) As Double
            Return Math.Sqrt((P2.X - P1.X) ^ 2 + (P2.Y - P1.Y) ^ 2)
        End Function
    End Class

    ''' <summary>
    ''' 平面上的一个点(X,Y)和角度A(度)
    ''' </summary>
    Public Class Coord_XYA
        Public X As Double
        Public Y As Double
        Public A As Double

        Sub New()
        End Sub

        Sub New(ByVal X_In As Double, ByVal Y_In As Double, ByVal A_In As Double)
            X = X_In
            Y = Y_In
            A = A_In
        End Sub

        ''' <summary>
        ''' 当前角度A(度)转成弧度
        ''' </summary>
        Public Function GetReg_FromCurrentDeg() As Double
            Return ChangAngleDegToReg(A)
        End Function
    End Class

    Public Function ChangAngleDegToReg(ByVal AngleDeg As Double) As Double
        Return AngleDeg * Math.PI / 180
    End Function

    Public Function ChangAngleRegToDeg(ByVal AngleReg As Double) As Double
        Return AngleReg * 180 / Math.PI
    End Function

End Module
