Imports SystemDef.SystemDefWrap
Imports Xunit

Public Class cSystemDefTest
    <Fact>
    Public Sub MathFixCutsTowardZero()
        Assert.Equal(2D, cSystemDef.MathFix(2.7D))
        Assert.Equal(-2D, cSystemDef.MathFix(-2.7D))
        Assert.Equal(3D, cSystemDef.MathFix(3D))
    End Sub
End Class
