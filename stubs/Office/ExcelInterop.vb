' Stand-in for the names of Microsoft.Office.Interop.Excel (Office's primary interop assembly, not served) that
' modSUEXCEL passes to Excel's automation.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    Public Enum XlInsertFormatOrigin
        xlFormatFromLeftOrAbove = 0
        xlFormatFromRightOrBelow = 1
    End Enum

End Namespace
