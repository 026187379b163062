' J12: the reference date is cut back to the last key date (1 March or 1 September).
Public Class StichtagTests

    <Fact>
    Public Sub LetzterStichtag_FaelltAufDenLetztenStichtag()
        Assert.Equal(#3/1/2013#, GetLetzterStichtag(#2/10/2014#))
        Assert.Equal(#9/1/2013#, GetLetzterStichtag(#5/10/2014#))
        Assert.Equal(#3/1/2014#, GetLetzterStichtag(#10/10/2014#))
    End Sub

End Class
