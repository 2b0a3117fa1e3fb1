''' <summary>
''' Print kinds passed to StringPrintDocumentSmall as DataGridViewPrintType. The entry grids (1, 3)
''' are read by position; 2 reads 入库价/入库数量 and 4 reads 出库价/出库数量 by column name.
''' </summary>
Public Enum enuprintType As Integer
    InTable = 1
    outCommodity = 2
    outTable = 3
    inCommodity = 4
End Enum
