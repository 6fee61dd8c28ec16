Imports Microsoft.Office.Tools.Ribbon

Partial Class Ribbon2

    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

End Class
