' Members of CLDHHBUSF that its callers use and no file of the class declares.
Partial Public Class CLDHHBUSF

    ' Customization class that may replace a search (CLN__STD.CheckInvokeCustomFunction); none when not set.
    Public CustomClass As Object = Nothing

End Class
