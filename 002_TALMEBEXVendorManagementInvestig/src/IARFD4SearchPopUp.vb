''' <summary>
''' The presenter calls BindData once the popup loads, filling the grid from the search set earlier.
''' </summary>
Public Interface IARFD4SearchPopUp
    Sub BindData()
End Interface
