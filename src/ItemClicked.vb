''' <summary>
''' Signature for handlers given the SliderList item that was clicked.
''' </summary>
Public Delegate Sub ItemClicked(ByVal Item As ARBOControls.PPC.SliderList.IItem)
