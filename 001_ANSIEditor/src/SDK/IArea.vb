''' <summary>
''' A rectangular area of a page (selections, paste areas): RentaZa's IArea, plus the batch
''' updates that Area offers.
''' </summary>
Public Interface IArea
    Inherits RentaZa.IArea

    Sub BeginInit()
    Sub EndInit(Optional refresh As Boolean = True)

End Interface
