''' <summary>The suite's common password window; MT0312 only creates it.</summary>
Public Class mFrmPassWord
    Inherits Form
End Class

''' <summary>The suite's common tax class; MT0312 only creates it.</summary>
Public Class mclsTAX
End Class

''' <summary>The suite's common JAN code class; MT0312 only creates it.</summary>
Public Class mClsＪＡＮ管理
End Class

''' <summary>The suite's common rounding class; MT0312 only creates it.</summary>
Public Class mcls4Out5in
End Class
