Imports GrapeCity

Partial Public Class RptChartBMI
    Inherits NABaseRpt

End Class
