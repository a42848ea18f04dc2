Namespace def

    ''' <summary>
    ''' One row of the All sheet of Full.xls, as the full and department reports read it.
    ''' </summary>
    Public Class Measurement
        Public IDNum As String
        Public UserHt As Single
        Public UserWt As Single
        Public UserBMI As Single
        Public UserStatus As String
        Public UserRange As String
        Public UserTarget As String
        Public MeasurementDate As Date
        Public UserSys As Integer
        Public UserDia As Integer
        Public UserBPCat As String
    End Class

    ''' <summary>
    ''' One row of the Personal Particulars sheet of Full.xls.
    ''' </summary>
    Public Class Personal
        Public IDNum As String
        Public PersonalName As String
        Public DeptName As String
    End Class

End Namespace
