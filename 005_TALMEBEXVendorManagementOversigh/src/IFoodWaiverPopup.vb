''' <summary>
''' The food waiver popup: binds the current vendor's food waivers.
''' </summary>
Public Interface IFoodWaiverPopup
    Sub BindAll()
End Interface
